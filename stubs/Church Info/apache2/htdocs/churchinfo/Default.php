<?php
// Stand-in for the web application's login page. A posted User and Password are checked against
// the users table; ?Logoff=True ends the session.
session_start();
if (isset($_GET['Logoff'])) {
    session_destroy();
} elseif (isset($_POST['User'], $_POST['Password'])) {
    $db = new mysqli('localhost', 'root', '', 'churchinfo');
    $query = $db->prepare('SELECT person_id, password_hash, must_change_password FROM users WHERE user_name = ?');
    $query->bind_param('s', $_POST['User']);
    $query->execute();
    $user = $query->get_result()->fetch_assoc();
    if ($user && hash_equals($user['password_hash'], hash('sha256', $_POST['Password']))) {
        $_SESSION['User'] = $_POST['User'];
        header('Location: ' . ($user['must_change_password'] ? 'UserPasswordChange.php?PersonID=' . $user['person_id'] : 'Menu.php'));
        exit;
    }
}
?>
<html><body><form method="post" action="Default.php">
User <input name="User"> Password <input type="password" name="Password"> <input type="submit" value="Login">
</form></body></html>
