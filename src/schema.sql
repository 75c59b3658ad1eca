-- The tables that the appointment viewer reads: the booked appointments and the consultants.
CREATE TABLE IF NOT EXISTS hmconsultants (
    consid INT NOT NULL PRIMARY KEY,
    consname VARCHAR(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS hmapp (
    appid INT NOT NULL PRIMARY KEY,
    patientname VARCHAR(100),
    mrno VARCHAR(20),
    cell VARCHAR(20),
    phone VARCHAR(20),
    appdate DATE,
    apptime VARCHAR(10),
    userid VARCHAR(20),
    bdate DATE,
    fuori VARCHAR(10),
    drname VARCHAR(100),
    reminder VARCHAR(100),
    remarks VARCHAR(200),
    napptimeampm INT,
    napptimehr INT,
    napptimemn INT,
    iscancel INT,
    consid INT
);
