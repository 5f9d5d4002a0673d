<?php
// Stand-in for the web application's menu: greets the session's user, or sends a request
// without a session back to the login page.
session_start();
if (!isset($_SESSION['User'])) {
    header('Location: Default.php');
    exit;
}
?>
<html><body>Welcome, <?= htmlspecialchars($_SESSION['User']) ?>!</body></html>
