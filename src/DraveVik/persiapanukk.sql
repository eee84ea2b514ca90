-- Form7's user data.
CREATE DATABASE IF NOT EXISTS persiapanukk;
USE persiapanukk;
CREATE TABLE IF NOT EXISTS tbl_guru (
    username VARCHAR(50) NOT NULL,
    password VARCHAR(100) NOT NULL,
    status_user VARCHAR(20) NOT NULL,
    foto VARCHAR(255)
);
