USE obrivia;
REPLACE INTO WebHooks VALUES ('echo', 'POST', 'Echo', FALSE), ('any', '*', 'Echo', FALSE), ('lower', 'post', 'Echo', FALSE), ('private', 'POST', 'Echo', TRUE);
CREATE OR REPLACE PROCEDURE Echo(Web_Hook_Id VARCHAR(100), HttpRequest TEXT, User_Name VARCHAR(100))
  SELECT Web_Hook_Id, HttpRequest, User_Name;
