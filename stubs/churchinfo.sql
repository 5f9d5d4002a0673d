-- Stand-in schema of the web application: its users, with SHA-256 hashes of their passwords.
CREATE DATABASE IF NOT EXISTS churchinfo;
USE churchinfo;
CREATE TABLE IF NOT EXISTS users (
    person_id INT PRIMARY KEY,
    user_name VARCHAR(50) NOT NULL UNIQUE,
    password_hash CHAR(64) NOT NULL,
    must_change_password BOOLEAN NOT NULL
);
INSERT IGNORE INTO users VALUES
    (1, 'admin', SHA2('first-start', 256), TRUE),
    (2, 'clerk', SHA2('clerk-pass', 256), FALSE),
    (3, 'newcomer', SHA2('newcomer-pass', 256), TRUE);
