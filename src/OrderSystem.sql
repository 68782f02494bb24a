CREATE TABLE webUsers (userName TEXT NOT NULL, password TEXT NOT NULL);
