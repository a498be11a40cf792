-- What 004's new-account job (CLEHHBUSF.CreaClienteFornitore) reads of the host and stubs/Host/HostSchema.sql does
-- not hold yet: the general registry ANAGEN (CLDHHBUSF.CercaAnagenDaPivaCodf) and the states' ISO code
-- (CLEHHBUSF.CercaStatoDaIso). The tests' ERP database adds them where they are missing.
IF OBJECT_ID('ANAGEN') IS NULL
CREATE TABLE ANAGEN (
  ag_codanag int NOT NULL,
  ag_descr1 varchar(255) NOT NULL DEFAULT '',
  ag_pariva varchar(255) NOT NULL DEFAULT '',
  ag_codfis varchar(255) NOT NULL DEFAULT '',
  ag_estpariva varchar(255) NULL,
  PRIMARY KEY (ag_codanag)
);
IF COL_LENGTH('tabstat', 'tb_siglaiso') IS NULL ALTER TABLE tabstat ADD tb_siglaiso varchar(3) NOT NULL DEFAULT '';
IF COL_LENGTH('tabstat', 'tb_isstato') IS NULL ALTER TABLE tabstat ADD tb_isstato varchar(1) NOT NULL DEFAULT 'S';
