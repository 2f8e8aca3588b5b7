-- Capture of a contact: the lists of the capture screen, the credit's phones and e-mails, and the
-- rows each save writes (contact history, validations, payments).

-- The lists filled by LlenarElementosMaster. lista: 1 reason for contact, 2 result, 3 additional
-- information, 4 restriction. direccion is the key the screen passes (IN, GT, DI, GD, GOIA, INRS ...).
-- color: 1 green, 2 red (no comment needed), 3 grey. producto/perfil NULL = every one.
-- ddv: validating the contact data is mandatory for that result.
CREATE TABLE cat_resultados (
  id          serial PRIMARY KEY,
  lista       integer NOT NULL,
  direccion   text NOT NULL,
  codigo      text NOT NULL,
  descripcion text NOT NULL,
  color       text NOT NULL,
  producto    text,
  perfil      text,
  ddv         boolean NOT NULL DEFAULT false
);

INSERT INTO cat_resultados (lista, direccion, codigo, descripcion, color)
SELECT 2, left(c, 2), c, d, k FROM (VALUES
  ('INAD','NO ACEPTARON EL DIFERIMIENTO','3'), ('INAM','CLIENTE CON UN AMIGO','3'), ('INAT','GASTOS CON TERCEROS','3'),
  ('INBN','DISMINUCION EN SU NEGOCIO','3'), ('INCM','SE COMUNICA POR EMAIL RECIBIDO','3'), ('INCT','CONOCIDOS Y TERCEROS','3'),
  ('INDE','DESEMPLEO','3'), ('INDL','DESASTRE NATURAL','3'), ('INDM','DESEMPLEO MAYOR','3'), ('INDR','DESEMPLEO RECIENTE','3'),
  ('INDS','DISMINUCION DE SUELDO','3'), ('INDT','GASTOS INESPERADOS','3'), ('ING1','GESTION ESPECIAL 1','3'),
  ('ING2','GESTION ESPECIAL 2','3'), ('ING3','GESTION ESPECIAL 3','3'), ('ING4','GESTION ESPECIAL 4','3'),
  ('INHU','CLIENTE COLGO O NO ACEPTA NEGOCIAR','2'), ('INID','INCERTIDUMBRE LABORAL','3'), ('INIS','SOBRE ENDEUDADO','3'),
  ('INMN','PAGO MINIMO','1'), ('INND','TERCERO NO CUMPLE FILTROS','3'), ('INNF','SE COMUNICA POR NOTIFICACION A TERCEROS','3'),
  ('INNP','NEGATIVA DE PAGO','2'), ('INNQ','NEGOCIO CERRADO','3'), ('INPA','CONTACTO CON PATRON','3'),
  ('INPC','NO SE AJUSTA A SUS NECESIDADES ECONOMICAS','3'), ('INPE','PAGO EFECTUADO','1'), ('INPV','PAGO VIRTUAL','1'),
  ('INRC','REPARADORA DE CREDITO','3'), ('INRD','RECADO','3'), ('INRS','TELEFONO RESTRINGIDO','2'), ('INSC','SIN CAPACIDAD DE PAGO','3'),
  ('INT1','CARGO','2'), ('INTA','TERCERO ACEPTA PAGO','1'), ('INTN','TERCERO NO ACEPTA PAGO','3'),
  ('INWI','SE COMUNICA POR SMS RECIBIDO','3'), ('INZD','DISMINUCION DE INGRESOS','3'),
  ('GTAD','NO ACEPTARON EL DIFERIMIENTO','3'), ('GTAM','CONTESTADORA','2'), ('GTAT','GASTOS CON TERCEROS','3'),
  ('GTBN','DISMINUCION EN SU NEGOCIO','3'), ('GTBZ','BUZON DE VOZ','2'), ('GTCO','INTERLOCUTOR COLGO','2'), ('GTDE','DESEMPLEO','3'),
  ('GTDL','DESASTRE NATURAL','3'), ('GTDM','DESEMPLEO MAYOR','3'), ('GTDR','DESEMPLEO RECIENTE','3'), ('GTDS','DISMINUCION DE SUELDO','3'),
  ('GTDT','GASTOS INESPERADOS','3'), ('GTFP','ZONA DE DESASTRE NATURAL','2'), ('GTG1','GESTION ESPECIAL 1','3'),
  ('GTG2','GESTION ESPECIAL 2','3'), ('GTG3','GESTION ESPECIAL 3','3'), ('GTG4','GESTION ESPECIAL 4','3'),
  ('GTHU','CLIENTE COLGO O NO ACEPTA NEGOCIAR','2'), ('GTID','INCERTIDUMBRE LABORAL','3'), ('GTIS','SOBRE ENDEUDADO','3'),
  ('GTMN','PAGO MINIMO','1'), ('GTNC','NO CONTACTO','2'), ('GTNM','NO CONTACTO MAQUINA','2'), ('GTNP','NEGATIVA DE PAGO','2'),
  ('GTNQ','NEGOCIO CERRADO','3'), ('GTPA','CONTACTO CON PATRON','3'), ('GTPC','NO SE AJUSTA A SUS NECESIDADES ECONOMICAS','3'),
  ('GTPE','PAGO EFECTUADO','1'), ('GTPP','PROMESA DE PAGO','1'), ('GTPV','PAGO VIRTUAL','1'), ('GTRC','REPARADORA DE CREDITO','3'),
  ('GTRD','RECADO','3'), ('GTRS','TELEFONO RESTRINGIDO','2'), ('GTSC','SIN CAPACIDAD DE PAGO','3'), ('GTT1','CARGO','2'),
  ('GTTA','TERCERO ACEPTA PAGO','1'), ('GTTE','TELEFONO EQUIVOCADO','2'), ('GTTN','TERCERO NO ACEPTA PAGO','3'),
  ('GTVP','MENSAJE VIRTUAL','2'), ('GTZD','DISMINUCION DE INGRESOS','3'),
  ('DIAC','DICTAMEN ACUERDO DE PAGO','1'), ('DIFA','DICTAMEN FALLECIMIENTO','3'), ('DIFR','DICTAMEN FRAUDE','3'),
  ('DIIL','DICTAMEN ILOCALIZABLE','3'), ('DILQ','DICTAMEN LIQUIDADO','1'),
  ('GDAD','NO ACEPTARON EL DIFERIMIENTO','3'), ('GDAT','GASTOS CON TERCEROS','3'), ('GDBN','DISMINUCION EN SU NEGOCIO','3'),
  ('GDCC','NO SE DEJA NOTIFICACION','2'), ('GDDE','DESEMPLEO','3'), ('GDDI','DOMICILIO INCORRECTO','2'), ('GDDL','DESASTRE NATURAL','3'),
  ('GDDM','DESEMPLEO MAYOR','3'), ('GDDR','DESEMPLEO RECIENTE','3'), ('GDDS','DISMINUCION DE SUELDO','3'), ('GDDT','GASTOS INESPERADOS','3'),
  ('GDID','INCERTIDUMBRE LABORAL','3'), ('GDIS','SOBRE ENDEUDADO','3'), ('GDMT','MENSAJE CON TERCERO','3'), ('GDNP','NEGATIVA DE PAGO','2'),
  ('GDNQ','NEGOCIO CERRADO','3'), ('GDNU','NOTIFICACION BAJO PUERTA','2'), ('GDPA','CONTACTO CON PATRON','3'),
  ('GDPC','NO SE AJUSTA A SUS NECESIDADES ECONOMICAS','3'), ('GDPP','PROMESA DE PAGO','1'), ('GDRC','REPARADORA DE CREDITO','3'),
  ('GDRG','ZONA DE RIESGO','2'), ('GDRV','SE PROGRAMA VISITA','2'), ('GDZD','DISMINUCION DE INGRESOS','3')
) v(c, d, k);

-- Mandatory results (GO) sit in the phone and visit lists; the promise results in the phone lists.
INSERT INTO cat_resultados (lista, direccion, codigo, descripcion, color)
SELECT 2, r, c, d, k FROM (VALUES
  ('GOBI','BUSQUEDA DE INFORMACION','3'), ('GOCE','CONSULTA DE EXPEDIENTE','3'), ('GODN','DICTAMINACION NO PROCEDE','3'),
  ('GOEC','ENVIO DE ESTADO DE CUENTA','3'), ('GOEI','ENVIO DE INFORMACION','3'), ('GOEL','ENVIO DE CORREO ELECTRONICO','3'),
  ('GOIA','INFORMACION ADICIONAL','3'), ('GOSA','CESE DE GESTION','2'), ('GOSM','ENVIO DE SMS','2'), ('GOTG','ENVIO DE TELEGRAMA','2')
) v(c, d, k) CROSS JOIN (VALUES ('IN'), ('GT'), ('GD')) w(r);

INSERT INTO cat_resultados (lista, direccion, codigo, descripcion, color)
SELECT 2, r, c, d, '1' FROM (VALUES ('NSMN','PROMESA DE PAGO MINIMO'), ('PRN1','NEGOCIACION')) v(c, d)
CROSS JOIN (VALUES ('IN'), ('GT')) w(r);

INSERT INTO cat_resultados (lista, direccion, codigo, descripcion, color) VALUES
  (1, 'IN', 'INAM', 'BLASTER RECIBIDO', '3'), (1, 'IN', 'INRD', 'RECADO', '3'), (1, 'IN', 'INCT', 'CARTA RECIBIDA', '3'),
  (1, 'IN', 'INCM', 'EMAIL RECIBIDO', '3'), (1, 'IN', 'INNF', 'NOTIFICACION A TERCEROS', '3'), (1, 'IN', 'INWI', 'SMS RECIBIDO', '3'),
  (3, 'GOIA', 'GOIA', 'TELEFONOS Y CORREOS ADICIONALES', '3'),
  (4, 'INRS', 'INRS', 'RESTRINGIR TELEFONO O CORREO', '2'), (4, 'GTRS', 'GTRS', 'RESTRINGIR TELEFONO O CORREO', '2');

-- Results about wrong contact data oblige to validate it.
UPDATE cat_resultados SET ddv = true WHERE lista = 2 AND codigo IN ('GTTE', 'GDDI');

-- Phone types offered when phones are added (catalogue 700).
CREATE TABLE tipos_telefono (
  id          serial PRIMARY KEY,
  catalogo    text NOT NULL,
  descripcion text NOT NULL
);
INSERT INTO tipos_telefono (catalogo, descripcion) VALUES ('700', 'Casa'), ('700', 'Celular'), ('700', 'Oficina'), ('700', 'Recados');

-- Phones a client asked never to be called at.
CREATE TABLE lista_negra (
  numcliente text NOT NULL,
  telefono   text NOT NULL,
  PRIMARY KEY (numcliente, telefono)
);
INSERT INTO lista_negra VALUES ('C0001', '5599999999');

-- The credit's phones. estatus 2 = the phone cannot be rated; fecha_estatus = its last change
-- (a rating, or the day it was added). The columns after fecha_estatus are the facts of a phone
-- added during a contact (AgregarTelefono_IA; dato1/dato4 are its arguments 1 and 4 as given).
CREATE TABLE telefonos (
  id               serial PRIMARY KEY,
  credito          text NOT NULL,
  telefono         text NOT NULL,
  likes            integer NOT NULL DEFAULT 0,
  fecha_like       date,
  dislikes         integer NOT NULL DEFAULT 0,
  fecha_dislike    date,
  tag              text NOT NULL DEFAULT '',
  tipo_campo       text NOT NULL,
  campo            text NOT NULL,
  imagen           text NOT NULL DEFAULT '',
  estatus          text NOT NULL DEFAULT '1',
  fecha_estatus    date NOT NULL DEFAULT current_date,
  dato1            text,
  producto         text,
  dato4            text,
  telefono_llamada text,
  nombre           text,
  extension        text,
  hora_de          text,
  hora_a           text,
  usuario          text,
  agencia          text,
  grupo            text,
  comentario       text,
  modo             text,
  fecha_alta       timestamp NOT NULL DEFAULT now()
);
INSERT INTO telefonos (credito, telefono, likes, fecha_like, dislikes, fecha_dislike, tag, tipo_campo, campo, imagen, estatus, fecha_estatus) VALUES
  ('1000000001', '5512345678', 2, '2026-11-20', 0, NULL, 'TITULAR', 'Casa', 'TEL_CASA', 'Valido', '1', '2026-11-20'),
  ('1000000001', '5587654321', 0, NULL, 1, '2026-11-18', 'TITULAR', 'Celular', 'TEL_CELULAR', 'NoValido', '1', '2026-11-18'),
  ('1000000002', '5523456789', 1, '2026-11-10', 0, NULL, 'TITULAR', 'Casa', 'TEL_CASA', 'Valido', '1', '2026-11-10'),
  ('1000000002', '5534567890', 0, NULL, 0, NULL, 'REFERENCIA', 'Celular', 'TEL_REFERENCIA', '', '1', '2026-11-01'),
  ('1000000003', '5545678901', 0, NULL, 0, NULL, 'TITULAR', 'Celular', 'TEL_CELULAR', '', '1', '2026-11-01'),
  ('1000000003', '5556789012', 0, NULL, 0, NULL, 'TITULAR', 'Oficina', 'TEL_OFICINA', '', '1', '2026-11-01'),
  ('1000000004', '5567890123', 3, '2026-12-01', 1, '2026-11-25', 'TITULAR', 'Casa', 'TEL_CASA', 'Valido', '1', '2026-12-01'),
  ('1000000004', '5578901234', 0, NULL, 0, NULL, 'REFERENCIA', 'Celular', 'TEL_REFERENCIA', '', '1', '2026-11-01'),
  ('1000000005', '5589012345', 0, NULL, 0, NULL, 'TITULAR', 'Celular', 'TEL_CELULAR', '', '1', '2026-11-01'),
  ('1000000005', '5590123456', 0, NULL, 0, NULL, 'TITULAR', 'Casa', 'TEL_CASA', '', '1', '2026-11-01'),
  ('1000000005', '5501234567', 0, NULL, 4, '2026-10-30', 'TITULAR', 'Oficina', 'TEL_OFICINA', 'NoValido', '2', '2026-10-30');

-- The credit's e-mails; the columns after correo are the facts of one added during a contact.
CREATE TABLE correos (
  id               serial PRIMARY KEY,
  credito          text NOT NULL,
  correo           text NOT NULL,
  dato1            text,
  producto         text,
  dato4            text,
  telefono_llamada text,
  dato7            text,
  usuario          text,
  agencia          text,
  origen           text,
  tipo             text,
  grupo            text,
  comentario       text,
  modo             text,
  fecha            timestamp NOT NULL DEFAULT now()
);
INSERT INTO correos (credito, correo) VALUES
  ('1000000001', 'cliente@example.com'), ('1000000002', 'maria@example.com'), ('1000000003', 'cliente3@example.com'),
  ('1000000004', 'cliente4@example.com'), ('1000000005', 'cliente5@example.com');

-- Contact history: one row per GuradarGestion call, one column per argument in order.
-- tipo_registro: 0 reason for contact, 1 result, 2 contact data updated, 3 restriction.
CREATE TABLE gestiones (
  id               serial PRIMARY KEY,
  fecha            timestamp NOT NULL DEFAULT now(),
  credito          text,
  producto         text,
  usuario          text,
  grupo            text,
  resultado        text,
  subcodigo        text,
  dato7            text,
  comentario       text NOT NULL,
  tipo_llamada     text,
  telefono         text,
  agencia          text,
  dato12           text,
  dato13           text,
  accion           text,
  nopago           text,
  codigo           text,
  dato17           text,
  dato18           text,
  dato19           text,
  segmento         text,
  campo            text,
  tipo_campo       text,
  numcliente       text,
  restringido      text,
  tipo_registro    text,
  id_llamada       text,
  telefono_marcado text,
  solicitante      text,
  supervisor       text,
  dato30           text
);

-- Contact-data validation (DDV): modo 3 a phone (dato = phone, campo = its field), modo 4 the
-- address (dato = "street|city|colony").
CREATE TABLE validaciones (
  id         serial PRIMARY KEY,
  fecha      timestamp NOT NULL DEFAULT now(),
  credito    text,
  campo      text,
  usuario    text,
  valor      text,
  dato       text,
  modo       text,
  direccion  text,
  comentario text
);

-- Payments the client reports (AgregarPago), stored as given.
CREATE TABLE pagos (
  id         serial PRIMARY KEY,
  registro   timestamp NOT NULL DEFAULT now(),
  credito    text,
  producto   text,
  usuario    text,
  numero     text,
  monto      text,
  fecha_pago text,
  canal      text,
  medio      text,
  agencia    text
);
