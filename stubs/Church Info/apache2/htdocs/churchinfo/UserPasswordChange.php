<?php
// Stand-in for the web application's password change page, where a user who must still change
// the password lands.
session_start();
?>
<html><body><?= htmlspecialchars($_SESSION['User'] ?? '') ?>, please change your password.</body></html>
