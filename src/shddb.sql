-- The helpdesk tables that clsDatabase reads and updates, in their plainest form.
CREATE TABLE [operator] (
    [operator_id] VARCHAR(50) NOT NULL PRIMARY KEY,
    [operator_secret] VARCHAR(50) NOT NULL
);

CREATE TABLE [call] (
    [call_operatorid] VARCHAR(50) NOT NULL,
    [call_newident] CHAR(1) NOT NULL DEFAULT 'Y',
    [call_status] VARCHAR(20) NOT NULL
);
