-- The history file of tenEcmDbLogger, tenEcm12xx.db3: one row an hour, the watt-hours used in
-- that hour on each channel.
CREATE TABLE HourlyData (Year INTEGER, Month INTEGER, Day INTEGER, Hour INTEGER, Ch1 REAL,
  Ch1Polar REAL, Ch2 REAL, Ch2Polar REAL, Aux1 REAL, Aux2 REAL, Aux3 REAL, Aux4 REAL, Aux5 REAL);
