-- Native's settings database in its plainest form. The build turns it into Database/settings.mdb
-- (SQLite, opened through stubs/OleDb) beside Native.dll.
CREATE TABLE setting (Id INTEGER PRIMARY KEY AUTOINCREMENT, variable TEXT, variableValue TEXT, sourceName TEXT);
CREATE TABLE template (Id INTEGER PRIMARY KEY AUTOINCREMENT, templateName TEXT, variable TEXT, variableValue TEXT);

-- The defaults that calculate reads for the chart of the present moment (Tehran, sidereal, Lahiri).
INSERT INTO setting (variable, variableValue, sourceName) VALUES
  ('mode', 'sidereal', 'default'),
  ('print', 'color', 'default'),
  ('colors', 'default', 'default'),
  ('nodes', 'true', 'default'),
  ('house', 'P', 'default'),
  ('ayanamsa_type', '1', 'default'),
  ('lon1', '51', 'default'),
  ('lon2', '25', 'default'),
  ('lon3', 'E', 'default'),
  ('lat1', '35', 'default'),
  ('lat2', '41', 'default'),
  ('lat3', 'N', 'default'),
  ('zoneh', '3', 'default'),
  ('zonem', '30', 'default'),
  ('dsth', '0', 'default'),
  ('dstm', '0', 'default'),
  ('place', 'Tehran', 'default');

-- The colour template named by the colors setting: red, green and blue of each colour, 0-255.
INSERT INTO template (templateName, variable, variableValue) VALUES
  ('default', 'DR', '230'), ('default', 'DG', '120'), ('default', 'DB', '90'),
  ('default', 'D2R', '255'), ('default', 'D2G', '225'), ('default', 'D2B', '210'),
  ('default', 'MR', '90'), ('default', 'MG', '140'), ('default', 'MB', '220'),
  ('default', 'M2R', '215'), ('default', 'M2G', '230'), ('default', 'M2B', '255'),
  ('default', 'KR', '220'), ('default', 'KG', '190'), ('default', 'KB', '70'),
  ('default', 'K2R', '255'), ('default', 'K2G', '245'), ('default', 'K2B', '205'),
  ('default', 'AR', '110'), ('default', 'AG', '180'), ('default', 'AB', '100'),
  ('default', 'A2R', '220'), ('default', 'A2G', '245'), ('default', 'A2B', '215'),
  ('default', 'L1R', '200'), ('default', 'L1G', '0'), ('default', 'L1B', '0'),
  ('default', 'L2R', '0'), ('default', 'L2G', '120'), ('default', 'L2B', '0'),
  ('default', 'L3R', '0'), ('default', 'L3G', '0'), ('default', 'L3B', '200'),
  ('default', 'L4R', '150'), ('default', 'L4G', '0'), ('default', 'L4B', '150'),
  ('default', 'L5R', '120'), ('default', 'L5G', '80'), ('default', 'L5B', '0'),
  ('default', 'UR', '0'), ('default', 'UG', '150'), ('default', 'UB', '0'),
  ('default', 'NR', '200'), ('default', 'NG', '0'), ('default', 'NB', '0'),
  ('default', 'SR', '0'), ('default', 'SG', '0'), ('default', 'SB', '180'),
  ('default', 'RR', '160'), ('default', 'RG', '0'), ('default', 'RB', '160'),
  ('default', 'MTR', '0'), ('default', 'MTG', '130'), ('default', 'MTB', '130');
