CREATE DATABASE IF NOT EXISTS obrivia;
CREATE USER IF NOT EXISTS obrivia@localhost IDENTIFIED BY 'obrivia';
GRANT ALL ON obrivia.* TO obrivia@localhost;
USE obrivia;
CREATE TABLE IF NOT EXISTS WebHooks (Id VARCHAR(100) PRIMARY KEY, HttpMethod VARCHAR(20) NOT NULL, CoreCallName VARCHAR(64) NOT NULL, RequiresAuthorization BOOLEAN NOT NULL DEFAULT FALSE);
CREATE OR REPLACE PROCEDURE GetWebHook(Web_Hook_Id VARCHAR(100), Requires_Authorization BOOLEAN)
  SELECT HttpMethod, CoreCallName FROM WebHooks WHERE Id = Web_Hook_Id AND RequiresAuthorization = Requires_Authorization;
