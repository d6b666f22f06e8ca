-- Sample host data for the example: a few host tables and the configuration rows that make each job show something.
-- No licence row.

CREATE TABLE CLIENTES (CODCLI varchar(20) NOT NULL PRIMARY KEY, NOMCLI varchar(100) NULL, POBLACION varchar(100) NULL, FECHAALTA datetime NULL, CARPETA varchar(255) NULL);
INSERT INTO CLIENTES (CODCLI, NOMCLI, POBLACION, FECHAALTA, CARPETA) VALUES ('C001', 'Ferreteria Lopez', 'Zaragoza', '2024-01-15', 'C001');
INSERT INTO CLIENTES (CODCLI, NOMCLI, POBLACION, FECHAALTA, CARPETA) VALUES ('C002', 'Talleres Martin', 'Huesca', '2024-03-02', 'C002');
INSERT INTO CLIENTES (CODCLI, NOMCLI, POBLACION, FECHAALTA, CARPETA) VALUES ('C003', 'Muebles Garcia', 'Teruel', '2025-06-20', 'C003');

-- J12 settings editor: a setting to edit or delete.
INSERT INTO ZALMETEC_CONFIG (ZALMETEC_IDCONFIG, ZALMETEC_DESCCONFIG, ZALMETEC_EXPLICACIONLINEA) VALUES ('EJEMPLO_AJUSTE', 'valor de ejemplo', 'Ajuste de ejemplo para el editor de configuracion');
