-- Database stand-in, part 2: the host's tables that the plug-in's jobs read and write, with the columns and
-- types their SQL and DataRow reads need. A bit is a smallint here.

-- waste management (Abfallmanagement)
create table T_ABM_BereichLiegZuw (id serial primary key, rkv_id varchar(20), beauftragter varchar(100));
create table t_abm_zuw (id serial primary key, rkv_id varchar(20), jahr integer, abgeschlossen smallint, zurkvid varchar(20));
create table T_ABM_EINZELEINGABE (id serial primary key, rkv_id varchar(20), jahr integer, beauftragter varchar(100),
  NameEinzelEingabe varchar(100), Unterscheidung varchar(50), Abgeschlossen smallint, zurkvid varchar(20));

-- inventory (Inventarmanagement)
create table t_um_inventar_sap (id serial primary key, inventarnummer varchar(50), bezeichnung varchar(255),
  "bezeichnung 2" varchar(255), ixfms_rkvid varchar(50));

-- properties and objects
create table T_LIEGENSCHAFT (liegid varchar(20) primary key, objekttyp varchar(100), wirtschaftskoerper varchar(255), strasse varchar(255),
  hausnr varchar(50), plz varchar(10), ort varchar(100), liegwidmung varchar(100), eigentuemer varchar(255), besonderes varchar(255),
  verkehrswert numeric, sachwertschaetzung numeric, grundwert numeric, datum varchar(20), gfz varchar(50), mappen_nr varchar(50), lfnr varchar(50),
  nummer_kg varchar(20), name_kg varchar(100), eznr varchar(20), gstnr varchar(50), anmerkung text, gstfl text, name_bezirk varchar(100),
  doris_link varchar(255), name_gemeinde varchar(100), strasse_1 varchar(255), hausnr_1 varchar(50), sap_anlagen_nr varchar(50));
create table T_LIEGENSCHAFT_BEZUGSGROESSEN_eingabe (id serial primary key, bezugsrefid integer, liegid varchar(20), objid varchar(10),
  eingabewert text, anmerkung varchar(255), datefrom timestamp, cruid integer, crdat timestamp);
create table T_OBJEKT (id serial primary key, liegid varchar(20), objid varchar(10), bez varchar(255), nutz varchar(100), strasse varchar(255),
  hausnr varchar(50), errichtungsjahr varchar(10), betr_haustech varchar(100));

-- energy (Energiemanagement)
create table t_em_ebbtyp (typ_id serial primary key, typbezeichnung varchar(100), typgruppe varchar(100));
create table t_em_ebb (ebb_id serial primary key, liegid varchar(20), bezeichnung varchar(255), strasse varchar(255), plz varchar(10), ort varchar(100),
  typ_id integer, abteilung integer, objid varchar(10), adrhg varchar(200), adrhg_original varchar(200), hgt_station varchar(20));
create table T_EM_ENERGIE (ent_id serial primary key, name varchar(100), en_art varchar(100));
create table T_EM_TARIF_GRUPPE (tgru_id serial primary key, tarifgruppe varchar(100));
create table T_EM_TARIF (tarif_id serial primary key, name varchar(100), gruppe integer);
create table t_em_zaehler (zaehler_id serial primary key, zaehler_nr varchar(100), zaehler_art integer, zaehler_periode integer, zaehler_name varchar(255),
  versorger_id integer, vertrags_id varchar(100), energietraeger integer, einheit varchar(20), sub_zaehler_id integer, datum_beginn varchar(14),
  tarif_id integer, gruppe integer, ebb_id integer, zaehl_ja varchar(1), konstante numeric, zaehl_me_ja varchar(1), netzebene integer,
  netzverlustebene integer, wetterabhaengig smallint, manuelleendeeingabe smallint, issummenzaehler smallint, autodatumbeginn smallint,
  anlagen_nr varchar(100), rse varchar(100), datum_ende varchar(14), datum_lverbrauch varchar(14));
create table T_EM_VERBRAUCH (vb_id serial primary key, versorger_id integer, ebb_id integer, zaehler_id integer, tarif_id integer,
  zeit_von varchar(14), zeit_bis varchar(14), gmko numeric, gmkonetto numeric, gmeh numeric, jahr integer, tage integer, uid integer, anmerkung varchar(255));
create table T_EM_VERBRAUCH_DETAIL (id serial primary key, vb_id integer, ebb_id integer, posnr integer, artikel_id integer, versorger_id integer,
  tarif_id integer, zaehler_id integer, zeit_von varchar(14), zeit_bis varchar(14), vmenge numeric, menge_e numeric, menge_a numeric, menge numeric,
  preis numeric, preis_e numeric, preis_a numeric, uid integer, datum_erfassung timestamp, mefaktor numeric, menge_ve numeric);
create table T_EM_BEZGR (bezgr_id integer primary key, bezeichnung varchar(100));
create table T_EM_ZUW_BEZGR_EBB (id serial primary key, ebb_id integer, bezgr_id integer, wert numeric, datumvon varchar(14), datumbis varchar(14));

-- waste (Abfallmanagement): amounts per property and year
alter table t_abm_zuw add gewicht numeric, add einzelpreis numeric, add erloes numeric, add nebenkosten numeric, add kosten numeric,
  add AbfallartID integer, add AbnehmerId integer;
create table T_ABM_Stoffgruppen (id serial primary key, Gruppenname varchar(100), Kurzzeichen varchar(20));
create table T_ABM_Abfallarten (id serial primary key, name varchar(100), GrpID integer);
create table T_ABM_Abnehmer (id serial primary key, Name varchar(255));

-- contracts (Prozessdokumente)
create table t_pm_doc (autoid serial primary key, typ varchar(100), status varchar(10), bezeichnung varchar(500), laufzeitvon timestamp, laufzeitbis timestamp,
  rkvid varchar(50), bemerkung text, cruid integer, crdat timestamp, bearbeiter varchar(100), auftragnehmerid integer, auftraggeberid integer,
  nrextern varchar(100), external_id integer);
create table T_PM_VERTRAG (id serial primary key, vertragsid integer, auftragswert numeric, auftragswertnetto numeric, verfahrensart varchar(100),
  wiederkehrendezahlung varchar(100), az varchar(100), leistungsempfaenger varchar(255), kuendigungsmoeglichkeit varchar(255), vertragsart varchar(100),
  vertragbefristet smallint, datumvertrag timestamp, vertraggekuendigt smallint, zustaendigeperson varchar(100), gekuendigtam timestamp);

-- projects
create table T_BAUP_PROJEKTDATEN (id serial primary key, rkv_id varchar(20), projektnr varchar(50));
create table T_BAUP_SAP_PROJEKTE (id serial primary key, projektdefinition varchar(100), PSP_Element_Identifikation varchar(50), jahr integer, abg_gesamt numeric);

-- invoices (Rechnungseingabe)
create table T_RV_RECHNUNGEN (id serial primary key, rechnungstyp integer, liegid varchar(20), kostenstellenid varchar(50), rechnungsnr varchar(100),
  kostenart varchar(100), rechnungsdatum timestamp, satzartid integer, vorbuchnr varchar(50), rechnungstext text, valutadatum timestamp,
  nettobetrag numeric, mwst numeric, bruttobetrag numeric, vorbuchnrjahr integer, cruid integer, crdat timestamp, konto_uid uuid);
create table t_fm_konten (id serial primary key, konto_nr varchar(50), konto_uid uuid);

-- work orders (Auftragsmanagement)
create table ATV_Auftrag (id serial primary key, parentid integer, beginndatum timestamp, auftragsnummer varchar(50), schadensnummer varchar(50),
  dienststelle varchar(255), standort varchar(255), geschaedigter varchar(255), kurztitel varchar(255), kategorie varchar(100), nummerintern varchar(50),
  zahlung numeric, reserven numeric, aufwand numeric, statusnum integer, anwaltgegner varchar(255), erstgericht varchar(255), klagsentscheidung varchar(255),
  berufungsgericht varchar(255), entscheidungsbegruendung text, bemerkung text, bereich varchar(100), cruid integer, chuid integer, crdat timestamp,
  chdat timestamp, ispos smallint, isprinted smallint, issammelauftrag smallint);
create table ATV_Aufwand (id serial primary key, AuftragID integer, kosten numeric);

-- people and companies
create table T_FMS_PERSON (id serial primary key, pnr varchar(20), dvernr varchar(5), perstype integer, pnrextern varchar(50), vondat varchar(20),
  vnam varchar(100), fnam varchar(100), ident varchar(255), dort varchar(255), plz varchar(10), ort varchar(100), str varchar(255), dstnrz varchar(50),
  dstnrk text, dstnrzk text, orgbez varchar(255), eindat varchar(20), ausdat varchar(20), geschl varchar(1), aktiv smallint, knam varchar(20),
  atitl varchar(60), btitl varchar(60), zimmernr varchar(20));
create table T_FMS_PERSON_TYP (id integer primary key, bezeichnung varchar(100));
create table T_telvz_vwMitarbeiterErw (id varchar(20), abteilungsid integer, email varchar(255), fax varchar(50), klappe varchar(50), handy varchar(50));
create table DI.CSV_PersonenImport (pnr text);
create table T_FIRMENVERWALTUNG (autoid serial primary key, gewerk varchar(100), firma varchar(255), plz varchar(10), ort varchar(100),
  adresse varchar(255), tel varchar(50), fax varchar(50), email varchar(255), handy varchar(50), liegid varchar(20), chuid integer, chdat timestamp,
  firmenbuchnr varchar(50), kundennr varchar(50), betreuer varchar(100), aktivebeziehung smallint, bemerkung text, geloescht varchar(1),
  uidnummer varchar(50), ansp1 varchar(100), funktion1 varchar(100), tel1 varchar(50), handy1 varchar(50), email1 varchar(255), fax1 varchar(50),
  ansp2 varchar(100), funktion2 varchar(100), tel2 varchar(50), handy2 varchar(50), email2 varchar(255), fax2 varchar(50), zahlungsbedingungen varchar(255),
  homepage varchar(255), kommentar text, projekt varchar(100), aranr varchar(50), ankonr varchar(50), tel2firma varchar(50));
create table T_FIRMENVERWALTUNG_ANSPRECHPARTNER (id serial primary key, firmenid integer, ansprechperson varchar(255), funktion varchar(100),
  email varchar(255), fax varchar(50), telefon varchar(50), mobil varchar(50), anmerkung text, aranr varchar(50), ankonr varchar(50), firmenbuch varchar(50),
  inaktiv smallint);

-- rent (Mietflaechenmanagement); dates as yyyyMMddHHmmss
create table T_MIET_AREAL (areal_id serial primary key, rkv_id varchar(20), name varchar(255), "desc" varchar(255), miet_typ integer,
  date_from varchar(14), date_to varchar(14), bemerkung text, ref_areal_id integer, state integer, status integer, crdat timestamp, cruid integer,
  chdat timestamp, chuid integer);
create table T_MIET_AREAL_ZUW (id serial primary key, areal_id integer, key varchar(50), FlaecheZuweisung numeric);
create table T_MIET_MIETER (mieter_id serial primary key, name varchar(255), pnr varchar(50), FirmenID integer);
create table T_MIET_MIETER_ZUW (id serial primary key, areal_id integer, mieter_id integer, date_from varchar(14), date_to varchar(14), cruid integer,
  crdat timestamp, chdat timestamp, chuid integer);
create table T_MIET_PREIS_TYP (id serial primary key, typeid integer, name varchar(100));
create table t_miet_preise (preis_id serial primary key, name varchar(100), preis numeric, typ integer, date_to varchar(14));
create table T_MIET_PREIS_ZUW (id serial primary key, areal_id integer, typ integer, preis_id integer, id1 integer);

-- fire protection (Brandschutzmanagement)
create table t_brandschutzbuch_rundgang (autoid serial primary key, rkv_id varchar(20), datum timestamp, bezeichnung varchar(255));
create table T_Brandschutzbuch_RundgangMangel (autoid serial primary key, refidrundgang integer, bezeichnung varchar(255), behoben smallint);
create table T_Brandschutzbuch_RundgangMangelUebernahme (autoid serial primary key, vonrundgangid integer, nachrundgangid integer, mangelid integer,
  cruid integer, crdat timestamp);
create table t_brandschutzBuch (id serial primary key, rkv_id varchar(20));
create table t_brandschutzbuch_eigenkontrolle (id serial primary key, rkv_id varchar(20));
create table T_Brandschutzbuch_EigenkontrolleVorgesetzter (id serial primary key, rkv_id varchar(20));
create table t_brandschutz (id serial primary key, liegid varchar(20), objekt_id varchar(10), bs_gebaudeklasse varchar(50), bs_augenmerk integer,
  bs_sonderbauwerk integer);

-- land register (Katastralgemeinden) and object managers
create table ldb_tblkg (kgnr varchar(10) primary key, kgbez varchar(100));
create table T_OBJEKT_VERANTWORTLICHE (id serial primary key, rkvid varchar(20), kategorie varchar(100), beschreibung varchar(255), pnr varchar(50),
  cruid integer, crdat timestamp, chdat timestamp, chuid integer);

-- documents, the art inventory (Kunstguetermanagement), appointments and process events
create table ixdoc (id serial primary key, rkv varchar(50), rkvid varchar(50), name varchar(255), label varchar(255), tooltip varchar(255),
  path varchar(500), ext varchar(20), type varchar(50), words varchar(100), categories varchar(100), uid integer, cruid integer, crdat timestamp,
  hid varchar(100), key_value varchar(100), data bytea, size bigint);
create table t_doc_ext (id serial primary key, categoryid integer, wid integer, rkv_id varchar(50), docid integer, bezeichnung varchar(500),
  schlagwoerter text, az varchar(100), kurzinfo varchar(500), datum_vertrag varchar(30), datum_beginn varchar(30), datum_ende varchar(30),
  categoryid_old integer, wid_old integer, rkv_id_old varchar(50), firmenid integer);
create table t_doc_bin (id serial primary key, docid integer, documentdata bytea, filecreateddate timestamp, filechangeddate timestamp,
  binaryformat varchar(20), thumbnail bytea, cruid integer, crdat timestamp, chuid integer, chdat timestamp);
create table T_KU_INVENTAR (id serial primary key, serialnr varchar(100), bezeichnung varchar(500), inventarnr varchar(100),
  datumaktivierung text, bemerkung text, kuenstler varchar(255), anlage varchar(255));
create table t_doc_schlagwort (id serial primary key, schlagwort varchar(255), unterscheidung varchar(50), cruid integer, crdat timestamp);
create table t_fm_termine (id serial primary key, zuidtext varchar(100));
create table T_PM_EVROOT (id serial primary key, params xml);

-- land register (Liegenschaftsdatenbank)
alter table ldb_tblkg add bdlnr varchar(2), add beznr varchar(2), add gemnr varchar(2);
create table LDB_TAGEM (id serial primary key, bdlnr varchar(2), beznr varchar(2), gemnr varchar(2), name varchar(100));
create table LDB_TBLGB (id serial primary key, kgnr varchar(20), gbnr varchar(20), gbbez varchar(100), sysdate timestamp);
create table LDB_TBLEZ (id serial primary key, gbnr varchar(20), eznr varchar(20), ezbez varchar(100));
create table LDB_TBLGrundstueck (id serial primary key, kgnr varchar(20), gstnr varchar(50), eznr varchar(20), gstadr varchar(255), anmerkung varchar(500));
create table LDB_TBLBenuetzArt (benuetzartnr varchar(10) primary key, benuetzartbez varchar(100));
create table LDB_TBLNutzung (nunr varchar(3) primary key, nubez varchar(100), status varchar(10), anmerkung varchar(255));
create table LDB_TBLBenuetzAbschn (id serial primary key, kgnr varchar(20), gstnr varchar(50), eznr varchar(20), abschnnr varchar(10), flaeche integer,
  nunr varchar(10), benuetzartnr varchar(10), g varchar(10), vermessung varchar(10), gbnr varchar(20));
create table T_LIEG_ZUW_GRST (id serial primary key, kgnr varchar(20), eznr varchar(20), gstnr varchar(50), liegid varchar(20));
create table __Bezirke (id serial primary key, kgnr varchar(10), PLZGemeinde varchar(10), ortsgemeinde varchar(100));
create table _Grundstuecke01 (id serial primary key, wirtschaftseinheit varchar(255), kgnummer varchar(20), kgname varchar(100), grstnr varchar(50),
  name2 varchar(255), hauptwidmung varchar(100), nutzung varchar(100), nutzflaeche varchar(20));

-- GemDat export (ImmportGemDatDatenQuabeno): the column list of the export's tables
create table DI_GEMDAT.TableColNames (id serial primary key, tablename varchar(100), columnname varchar(100), datatype varchar(100));

-- contracts, their rent, price history, insurance records and accounts (Prozessdokumente)
create table t_pm_doc_zuw (id serial primary key, vertragsid integer, docid integer, categoryid integer, wid integer);
create table t_pm_doc_miete (autoid serial primary key, vertragsid integer, aks varchar(50), gs varchar(255), mietflaechemv varchar(50),
  kuendigungsfristfuer varchar(100), datumkuevvm timestamp, kuendigungsverzichtvm varchar(255), betriebskosten numeric, waehrung varchar(50),
  ust numeric, parkplaetze varchar(50), zusaetzlichem2 varchar(50), kaution numeric, bauskostenzuschuss numeric, kuendigungsfrist varchar(100),
  kuendigungsfristzum varchar(100), datumkuevm timestamp, kuendigungsverzichtm varchar(255), bestandsrecht varchar(255), bkakonto numeric);
create table T_PM_VERTRAG_PREISHISTORIE (id serial primary key, vertragrefid integer, preis numeric, preisvon timestamp, preisbis timestamp,
  cruid integer, crdat timestamp, typ integer, typwert numeric);
create table T_PM_DOC_ZUSATZ (id serial primary key, vertragsid integer, anschrift varchar(255), ort varchar(100), plz varchar(10),
  unterzeichnung varchar(255), kuendigungsverzicht varchar(255), index varchar(50), steigerung varchar(50), schwellenwertplus varchar(50),
  schwellenwertminus varchar(50), indexueberpruefung varchar(100), faszikelnummer varchar(100), anpassungsjahr varchar(4), anpassungsmonat varchar(2));
create table T_PM_DOC_INDEX_VALUES (id serial primary key, index_basisjahr varchar(50), index_jahr integer, index_monat integer, index_value numeric);
create table T_PM_DOC_VERSICHERUNG (id serial primary key, vertragrefid integer, versichertesobjekt varchar(255), praemienzahler varchar(255),
  verwabteilung varchar(255), versicherungsnehmer varchar(255), markler varchar(255), kennzeichen varchar(50), inventarnummer varchar(50),
  hubraum varchar(50), kw varchar(50), type varchar(100), erstzulassung varchar(50), fahrgestellnummer varchar(100), bonus varchar(50),
  fahrzeugart varchar(100), anmeldung varchar(50), abmeldung varchar(50), ummeldung varchar(50), zusatzinformation text, cruid integer, crdat timestamp);
create table T_PM_DOC_VERSICHERUNG_KATEGORIE (id serial primary key, vertragrefid integer, kategorie varchar(255), cruid integer, crdat timestamp);
create table T_FM_KONTO (autoid serial primary key, modul varchar(100), bereich varchar(100), kontoart varchar(100), vertragsid integer,
  wert varchar(50), cruid integer, crdat timestamp);
create table _akonto (id serial primary key, aks varchar(50), akonto numeric);
create table T_MIET_VERTRAG (id serial primary key, mieterid integer, flaechemv varchar(50), aufbewahrung varchar(255));

-- the key-management database (lansafen_keylogic), a schema here
create schema lansafen_keylogic;
create table lansafen_keylogic.Q_LANSAFENTree (txtid serial primary key, objid integer, tag varchar(100), txt varchar(500));
create table t_pm_doc_liegzuw (id serial primary key, vertragrefid integer, liegid varchar(20), chuid integer, chdat timestamp);
-- staging tables of the contract imports
create table __VertragVonPlanon (id serial primary key, vertragsdokument varchar(255), vertragsdokument2 varchar(255), auftraggeber varchar(100),
  auftragnehmer varchar(100), vertragsdatum varchar(8), ablaufdatum varchar(8), kuendigungsdatum varchar(8), vertragstitel varchar(255),
  vertragsnummer varchar(50), full_name varchar(100), rechnungsempfaenger varchar(255), erstelltvon varchar(100));
create table __wohndat (id serial primary key, famname varchar(100), vorname varchar(100), amtstitel varchar(50), akad varchar(50), dienstst varchar(100),
  eigentuem varchar(255), plz varchar(10), ort varchar(100), strasse varchar(255), stock varchar(20), wgnr varchar(20), art varchar(50), kategorie varchar(20),
  bezeich varchar(100), vomdat varchar(8), bisdat varchar(8), aktenzahl varchar(50),
  zimmer1 varchar(50), groesse1 numeric, zimmer2 varchar(50), groesse2 numeric, zimmer3 varchar(50), groesse3 numeric, zimmer4 varchar(50), groesse4 numeric,
  zimmer5 varchar(50), groesse5 numeric, zimmer6 varchar(50), groesse6 numeric, zimmer7 varchar(50), groesse7 numeric, zimmer8 varchar(50), groesse8 numeric,
  zimmer9 varchar(50), groesse9 numeric, zimmer10 varchar(50), groesse10 numeric, zimmer11 varchar(50), groesse11 numeric, zimmer12 varchar(50),
  groesse12 numeric, zimmer13 varchar(50), groesse13 numeric, zimmer14 varchar(50), groesse14 numeric, gesamt numeric, whgbestand varchar(255),
  anmerkung text, vormieter varchar(100), vorm_dst varchar(100), vombisdat varchar(30), vorm_az varchar(50));

-- heating degree days (Heizgradtage) per address and station
create table T_EM_HGT (id serial primary key, adrhg varchar(200), seehöhe varchar(20), ort varchar(100), hgt numeric, htz numeric, jahr integer,
  jan numeric, feb numeric, mar numeric, apr numeric, mai numeric, jun numeric, jul numeric, aug numeric, sep numeric, okt numeric, nov numeric,
  dez numeric, summe numeric, bundesland varchar(50), bezirk varchar(100), externalsource varchar(100), automanlage smallint);
create table __HGT_Stationsliste (stationcode integer primary key, kurzname varchar(100));

-- DOX index (held once; the older schema name ish_dox shows the same tables)
create table torterio_dox.PIDX (id serial primary key, uid varchar(36), hid varchar(255), hid_typeid integer, state integer, childs integer, intend integer,
  name varchar(500), amount integer, chuid integer, chdat timestamp, cruid integer, crdat timestamp, sort_type integer, type_uid varchar(36),
  ref_template_uid varchar(36), comment text, rkv_id varchar(100));
create table torterio_dox.PIDX_ASSIGNS (id serial primary key, xid varchar(36), id1 varchar(255), id2 varchar(255));
create table torterio_dox.OT_WI_COMMON (id serial primary key, uid varchar(36), hid varchar(255), typenbezeichnung varchar(255));
create table torterio_dox.OT_INVENTAR (id serial primary key, uid varchar(36), hid varchar(255), anlagennummer varchar(20), inventarnummer varchar(50),
  bezeichnung varchar(255), anschaffungspreis numeric, aktivierungsdatum timestamp);
create table torterio_dox.OT_ANLAGEN_LIEGENSCHAFTEN (id serial primary key, uid varchar(36), hid varchar(255), orgid text, orgtext text, gesteinh text,
  textgesteinh text, orgkost text, gebaeude text, plz text, ort text, strasse text, adresszusatz text, mkl18 text, mgr18 text, wkl18 text, wgr18 text,
  apges text, apbuero text, apbueron text, apsonst text, apsonstn text, praevgs text, praevsfk text, praevam text, sfkpro text, ampro text, apsypro text,
  paragraphperson text, svp text, bemerkungen text, oe text);
create view ish_dox.PIDX as select * from torterio_dox.PIDX;
create view ish_dox.PIDX_ASSIGNS as select * from torterio_dox.PIDX_ASSIGNS;
-- door signs, and the staging tables of the plant imports
create table t_items_point (id serial primary key, rkv_id varchar(50), gewerk_id integer, end_date timestamp);
create table RALNOFEN_Prüfungsliste (id serial primary key, art varchar(100), bab_num varchar(50), bab_bez varchar(255), obj_num varchar(50),
  obj_id varchar(50), typ varchar(100), brandschutzklasse varchar(50), prüfungsfirma varchar(255), prüfer varchar(100), prüfungsdatum varchar(30),
  bemerkung text);
create table _zalrotix_inventar_alle (id serial primary key, inventarnummer varchar(50), anlage varchar(20), anlagenbezeichnung varchar(255),
  aktuellerpreis numeric, aktdat timestamp, liegid varchar(20));

-- rooms, areas and desk occupancy (Flaechenmanagement, Belegungsmanagement)
create table qrr_raum (id serial primary key, rkv_id varchar(50), nutzung varchar(50), tuersnr varchar(50));
create table t_flnutz (flnutz_id serial primary key, flnutz_text varchar(255), flnorm_id integer);
create table t_fm_belegflaeche (id serial primary key, rkv_id varchar(50), gewerk_id integer, ber_id integer, beleg_id integer, vers_id integer,
  cruid integer, crdat timestamp, chuid integer, chdat timestamp);
create table _DetailOBSARIA (id serial primary key, mitarbeiter varchar(255), pnr varchar(20), kostenstelle varchar(50), eintrittsdatum timestamp,
  austrittsdatum timestamp, geschlecht varchar(20), bemerkung text, vorgesetzter varchar(100), beschaeftigungsart varchar(100), mentor varchar(100));
create table T_FMS_PERSON_EXTENDED (id serial primary key, pnr varchar(20), dvernr integer, bemerkung text, vorgesetzter varchar(100),
  beschaeftigungsart varchar(100), mentor varchar(100));
create table T_FM_BELEGPERS (id serial primary key, version_id integer, abt_id integer, pnr varchar(20), dvernr varchar(5), ident varchar(255),
  apfrei smallint, raumnr integer, desk integer, fnam varchar(100), vnam varchar(100), rkv_id varchar(50), rkv_len integer, cruid integer,
  crdat timestamp, chuid integer, chdat timestamp);
create table T_FM_BELEGPERS_RAUM (id serial primary key);
create table T_FM_BELEGPERS_AP (id serial primary key, tuersnr varchar(50), raumnummer varchar(20), versionid integer);
create table qrr_arbeitsplatz (id serial primary key, rkv_id varchar(50), zu_raum_id varchar(50), nummer integer);
create table t_fm_abteilung (id serial primary key, rkv_id varchar(50));

-- cost centres (Kostenstellenmanagement) and IT components of the DOX index
create table t_kosten (id varchar(50), ugroup varchar(100), ogroup varchar(100), name varchar(500), verwantwortliche varchar(255),
  beschreibung varchar(500), bereich varchar(255), gültigab timestamp, gültigbis timestamp);
create table T_FM_BELEGKOSTEN (id serial primary key, rkv_id varchar(50), kosten_id varchar(50), prozent numeric);
create table torterio_dox.OT_IT_KOMPONENTE (id serial primary key, uid varchar(36), hid varchar(255), kom_kostenstelle varchar(50));
create view ish_dox.OT_IT_KOMPONENTE as select * from torterio_dox.OT_IT_KOMPONENTE;

-- environment law register (Umweltmanagement)
create table t_umw_items (id serial primary key, catalogidref varchar(20), berid integer, verantwortung text, bearbeiter text);

-- keys: the key-management tables and the older key database's tables (IKG_*)
create table t_schlm_schluessel (id serial primary key, schluessel_nr varchar(50), hersteller_id integer, schl_name varchar(255), anlagen_id integer,
  schl_anzahl integer);
create table T_SCHLM_ZUWEISUNG_PERSONAL (id serial primary key, schluessel_nr varchar(50), personal_id varchar(20), datum timestamp, anlagen_id integer);
create table T_SCHLM_ZUWEISUNG_ZYLINDER (id serial primary key, schluessel_nr varchar(50), anlagen_id integer);
create table IKG_TabAnlage (idanl integer primary key, anlfirma varchar(255));
create table IKG_TabSchl (idschl integer primary key, schlnr varchar(50), schlfunk varchar(255), schlbem varchar(255), anlid integer);
create table IKG_TabSchlei (idschlei integer primary key, schlid integer, schleinr integer);
create table ikg_tabeinaus (ideinaus serial primary key, schleiid integer, ausname varchar(100), aus boolean, ausdat timestamp);

-- books (Buechermanagement)
create table T_BU_INVENTAR (id serial primary key, standort varchar(100), invnr varchar(50), nr varchar(50), freienr varchar(100), titel varchar(500),
  untertitel varchar(500), autor1 varchar(255), autor2 varchar(255), kategorie varchar(255), orgraumbez varchar(255), rkv_id varchar(50),
  abteilung varchar(255), beschlagwortung text, verlag varchar(255), erscheinungsjahr varchar(30), kaufdatum varchar(30), auflage varchar(50),
  bandnummer varchar(50), isbn varchar(50), typ varchar(50), kbez varchar(100), bibl_id varchar(50), bemerkung text);
