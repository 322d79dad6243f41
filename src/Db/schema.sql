-- Database of the e-mail viewing module (SQLite): the tables the module reads and writes.
CREATE TABLE TABDITT (codditt TEXT PRIMARY KEY, dt_denom TEXT NOT NULL DEFAULT '');
CREATE TABLE SETTINGS (prog TEXT NOT NULL, sezione TEXT NOT NULL, sottosez TEXT NOT NULL, chiave TEXT NOT NULL, valore TEXT,
  PRIMARY KEY (prog, sezione, sottosez, chiave));

-- Mail: folders (ed_tipo C = trash, U = outgoing), e-mails, recipients, attachments.
CREATE TABLE EMAILDIR (codditt TEXT NOT NULL, ed_mailserver TEXT NOT NULL, ed_cartella TEXT NOT NULL, ed_tipo TEXT NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, ed_mailserver, ed_cartella));
CREATE TABLE EMAILS (
  codditt TEXT NOT NULL, em_id INTEGER PRIMARY KEY, em_mailserver TEXT NOT NULL DEFAULT '', em_cartella TEXT NOT NULL DEFAULT '',
  em_idmsgserver TEXT NOT NULL DEFAULT '', em_oggetto TEXT NOT NULL DEFAULT '', em_dtorsent DATETIME, em_dtorrec DATETIME,
  em_mitt TEXT NOT NULL DEFAULT '', em_nomemitt TEXT NOT NULL DEFAULT '', em_tipomitt TEXT NOT NULL DEFAULT 'X',
  em_contomitt INTEGER NOT NULL DEFAULT 0, em_leadmitt INTEGER NOT NULL DEFAULT 0, em_ogprogr INTEGER NOT NULL DEFAULT 0,
  em_opmitt TEXT NOT NULL DEFAULT '', em_indrisp TEXT NOT NULL DEFAULT '', em_prior INTEGER NOT NULL DEFAULT 3,
  em_letta TEXT NOT NULL DEFAULT 'N', em_richric TEXT NOT NULL DEFAULT '', em_meeting TEXT NOT NULL DEFAULT '',
  em_testomsg TEXT NOT NULL DEFAULT '', em_tipork TEXT NOT NULL DEFAULT '-', em_anno INTEGER NOT NULL DEFAULT 0,
  em_serie TEXT NOT NULL DEFAULT '', em_numord INTEGER NOT NULL DEFAULT 0, em_vers INTEGER NOT NULL DEFAULT 0,
  em_numrata INTEGER NOT NULL DEFAULT 0, em_numcontr INTEGER NOT NULL DEFAULT 0, em_codchia INTEGER NOT NULL DEFAULT 0,
  em_codcrac INTEGER NOT NULL DEFAULT 0, em_codoppo INTEGER NOT NULL DEFAULT 0, em_codcamp INTEGER NOT NULL DEFAULT 0);
CREATE TABLE EMAILDES (
  codditt TEXT NOT NULL, em_id INTEGER NOT NULL, emd_riga INTEGER NOT NULL, emd_dest TEXT NOT NULL DEFAULT '',
  emd_nomedest TEXT NOT NULL DEFAULT '', emd_tipodes TEXT NOT NULL DEFAULT 'T', emd_tipodest TEXT NOT NULL DEFAULT 'X',
  emd_contodest INTEGER NOT NULL DEFAULT 0, emd_leaddest INTEGER NOT NULL DEFAULT 0, emd_ogprogr INTEGER NOT NULL DEFAULT 0,
  emd_opdest TEXT NOT NULL DEFAULT '', PRIMARY KEY (em_id, emd_riga));
CREATE TABLE EMAILALL (
  codditt TEXT NOT NULL, em_id INTEGER NOT NULL, ema_riga INTEGER NOT NULL, ema_folder TEXT NOT NULL DEFAULT '',
  ema_nomf TEXT NOT NULL DEFAULT '', ema_cid TEXT NOT NULL DEFAULT '', PRIMARY KEY (em_id, ema_riga));

-- Contacts: accounts, leads, organisation contacts, operators.
CREATE TABLE ANAGRA (codditt TEXT NOT NULL, an_conto INTEGER NOT NULL, an_descr1 TEXT NOT NULL DEFAULT '', an_tipo TEXT NOT NULL DEFAULT 'C',
  PRIMARY KEY (codditt, an_conto));
CREATE TABLE LEADS (codditt TEXT NOT NULL, le_codlead INTEGER NOT NULL, le_descr1 TEXT NOT NULL DEFAULT '', le_conto INTEGER NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, le_codlead));
CREATE TABLE ORGANIG (codditt TEXT NOT NULL, og_progr INTEGER NOT NULL, og_descont TEXT NOT NULL DEFAULT '', og_descont2 TEXT NOT NULL DEFAULT '',
  og_conto INTEGER NOT NULL DEFAULT 0, og_codlead INTEGER NOT NULL DEFAULT 0, og_coddest INTEGER NOT NULL DEFAULT 0,
  og_email TEXT NOT NULL DEFAULT '', PRIMARY KEY (codditt, og_progr));
CREATE TABLE OPERAT (opnome TEXT PRIMARY KEY, opdescr TEXT NOT NULL DEFAULT '');

-- CRM: activities (ac_conferma: the answer to a meeting), opportunities, campaigns.
CREATE TABLE CRACT (codditt TEXT NOT NULL, ac_codcrac INTEGER NOT NULL, ac_descr TEXT NOT NULL DEFAULT '', ac_conferma TEXT NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, ac_codcrac));
CREATE TABLE OPPORTUN (codditt TEXT NOT NULL, op_codoppo INTEGER NOT NULL, op_descr TEXT NOT NULL DEFAULT '', PRIMARY KEY (codditt, op_codoppo));
CREATE TABLE CAMPAGNE (codditt TEXT NOT NULL, cp_codcamp INTEGER NOT NULL, cp_descr TEXT NOT NULL DEFAULT '', PRIMARY KEY (codditt, cp_codcamp));

-- Documents the e-mail can be linked to, and the tables of the due-date picker.
CREATE TABLE OFFERTE (codditt TEXT NOT NULL, of_anno INTEGER NOT NULL, of_serie TEXT NOT NULL DEFAULT '', of_numoff INTEGER NOT NULL,
  of_vers INTEGER NOT NULL DEFAULT 0, of_conto INTEGER NOT NULL DEFAULT 0, of_dtoff DATETIME, of_descr TEXT NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, of_anno, of_serie, of_numoff, of_vers));
CREATE TABLE ORDINI (codditt TEXT NOT NULL, or_tipork TEXT NOT NULL, or_anno INTEGER NOT NULL, or_serie TEXT NOT NULL DEFAULT '',
  or_numord INTEGER NOT NULL, or_conto INTEGER NOT NULL DEFAULT 0, or_dtord DATETIME, or_descr TEXT NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, or_tipork, or_anno, or_serie, or_numord));
CREATE TABLE DOCUMENTI (codditt TEXT NOT NULL, dc_tipork TEXT NOT NULL, dc_anno INTEGER NOT NULL, dc_serie TEXT NOT NULL DEFAULT '',
  dc_numdoc INTEGER NOT NULL, dc_conto INTEGER NOT NULL DEFAULT 0, dc_descr TEXT NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, dc_tipork, dc_anno, dc_serie, dc_numdoc));
CREATE TABLE TABBANC (tb_codbanc INTEGER PRIMARY KEY, tb_desbanc TEXT NOT NULL DEFAULT '');
CREATE TABLE TABPAGA (tb_codpaga INTEGER PRIMARY KEY, tb_despaga TEXT NOT NULL DEFAULT '');
CREATE TABLE SCADENZE (
  codditt TEXT NOT NULL, sc_conto INTEGER NOT NULL, sc_annpar INTEGER NOT NULL, sc_alfpar TEXT NOT NULL DEFAULT '', sc_numpar INTEGER NOT NULL,
  sc_numrata INTEGER NOT NULL, sc_datsca DATETIME, sc_causale INTEGER DEFAULT 0, sc_descr TEXT DEFAULT '', sc_darave TEXT DEFAULT 'D',
  sc_importo REAL DEFAULT 0, sc_importoda REAL DEFAULT 0, sc_datdoc DATETIME, sc_alfdoc TEXT DEFAULT '', sc_numdoc INTEGER DEFAULT 0,
  sc_insolu TEXT DEFAULT 'N', sc_codpaga INTEGER DEFAULT 0, sc_tippaga INTEGER DEFAULT 0, sc_codbanc INTEGER DEFAULT 0,
  sc_sollec INTEGER DEFAULT 0, sc_codvalu INTEGER DEFAULT 0, sc_impval REAL DEFAULT 0, sc_impvalda REAL DEFAULT 0,
  sc_codcage INTEGER DEFAULT 0, sc_abi INTEGER DEFAULT 0, sc_cab INTEGER DEFAULT 0, sc_numcc TEXT DEFAULT '', sc_controp INTEGER DEFAULT 0,
  sc_cambio REAL DEFAULT 0, sc_impfat REAL DEFAULT 0, sc_salcon TEXT DEFAULT 'C', sc_banc1 TEXT DEFAULT '', sc_banc2 TEXT DEFAULT '',
  sc_flsta TEXT DEFAULT 'N', sc_fldis TEXT DEFAULT 'N', sc_flsaldato TEXT DEFAULT 'N', sc_dtdist DATETIME, sc_opdist TEXT DEFAULT '',
  sc_dtsaldato DATETIME, sc_coddest INTEGER DEFAULT 0, sc_bolli REAL DEFAULT 0, sc_speins REAL DEFAULT 0, sc_anneff INTEGER DEFAULT 0,
  sc_numeff INTEGER DEFAULT 0, sc_anndist INTEGER DEFAULT 0, sc_numdist INTEGER DEFAULT 0, sc_datreg DATETIME, sc_numreg INTEGER DEFAULT 0,
  sc_rgsaldato INTEGER DEFAULT 0, sc_integr TEXT DEFAULT 'N', sc_numprot INTEGER DEFAULT 0, sc_ultagg DATETIME, sc_caubloc INTEGER DEFAULT 0,
  sc_opnome TEXT DEFAULT '', sc_commeca INTEGER DEFAULT 0, sc_subcommeca TEXT DEFAULT '', sc_alfpro TEXT DEFAULT '', sc_gennac TEXT DEFAULT 'N',
  sc_impabb REAL DEFAULT 0, sc_cauval TEXT DEFAULT '', sc_tipcvs TEXT DEFAULT ' ', sc_cin TEXT DEFAULT '', sc_prefiban TEXT DEFAULT '',
  sc_iban TEXT DEFAULT '', PRIMARY KEY (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata));
