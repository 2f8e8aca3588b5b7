-- Negotiations and visits: promises of payment with their instalments, the label rules, the DI
-- dictamen requests, the visitors and the visits; plus the demo data they need.

-- A promise of payment. It is in force while estatus is 'VIGENTE'; CancelarPP sets 'CANCELADA'
-- and records the reason and the supervisor who authorised it.
CREATE TABLE promesas (
  id                 serial PRIMARY KEY,
  credito            text NOT NULL REFERENCES creditos,
  usuario            text,
  alta               timestamp NOT NULL DEFAULT now(),
  estatus            text NOT NULL DEFAULT 'VIGENTE',
  motivo_cancelacion text,
  supervisor_cancela text,
  fecha_cancelacion  timestamp
);

-- One row per instalment, as GuardarNego receives it (its arguments 1-31, in order).
CREATE TABLE promesa_pagos (
  id               serial PRIMARY KEY,
  promesa          integer NOT NULL REFERENCES promesas,
  credito          text NOT NULL,   -- 1
  producto         text,            -- 2
  monto            numeric(14,2),   -- 3, the instalment amount
  fecha            date,            -- 4 read as dd/MM/yyyy or ddMMyy (NULL when neither)
  fecha_texto      text,            -- 4 as it came
  usuario          text,            -- 5 agent
  gestion          text,            -- 6 "Negociacion"
  numero_pago      text,            -- 7
  medio            text,            -- 8 "Telefonica"
  agencia          text,            -- 9
  grupo            text,            -- 10 group code (PR, GD, IN ...)
  resultado        text,            -- 11 result description
  subcodigo        text,            -- 12 N1, N2, N3, PP
  dato13           text,            -- 13
  comentario       text,            -- 14
  dato15           text,            -- 15
  telefono         text,            -- 16
  entrante         text,            -- 17 inbound flag
  codigo           text,            -- 18 PR_MC_CODIGO
  ultimo_pago      text,            -- 19 1 on the last instalment
  dato20           text,            -- 20
  etiqueta         text,            -- 21 negotiation label
  dato22           text,            -- 22
  frecuencia       text,            -- 23 DAILY / MONTHLY
  compras_disp     text,            -- 24
  monto_negociado  text,            -- 25 negotiated total
  dato26           text,            -- 26
  correo           text,            -- 27
  orden            text,            -- 28
  call_id          text,            -- 29
  telefono_marcado text,            -- 30
  total_pagos      text,            -- 31 count of instalments
  alta             timestamp NOT NULL DEFAULT now()
);

-- Negotiation labels: a type (the list item's text) for a product and subproduct ('*' = any)
-- and a range of discount/rate percentages. Etiquetar gives prefijo followed by the discount as
-- two digits; the most specific rule wins.
CREATE TABLE etiquetas_nego (
  tipo          text NOT NULL,
  producto      text NOT NULL,
  subprod       text NOT NULL,
  descuento_min integer NOT NULL,
  descuento_max integer NOT NULL,
  prefijo       text NOT NULL
);

-- DI dictamen requests (VariosQ mode 14).
CREATE TABLE dictamenes_di (
  id        serial PRIMARY KEY,
  credito   text NOT NULL,
  codigo    text NOT NULL,
  resultado text,
  alta      timestamp NOT NULL DEFAULT now()
);

CREATE TABLE visitadores (
  usuario text PRIMARY KEY,
  nombre  text NOT NULL
);

-- One row per visit, as GuardarVisita receives it (its arguments 1-35, in order).
CREATE TABLE visitas (
  id               serial PRIMARY KEY,
  credito          text NOT NULL,   -- 1
  producto         text,            -- 2
  visitador        text,            -- 3
  usuario          text,            -- 4 agent
  fecha_visita     text,            -- 5 date & " " & time, as typed
  grupo            text,            -- 6 "GD"
  resultado_valor  text,            -- 7 whole value of the result item
  resultado        text,            -- 8 result text
  dato9            text,            -- 9
  comentario       text,            -- 10
  nombre           text,            -- 11 interlocutor
  parentesco       text,            -- 12
  tipodomicilio    text,            -- 13
  nivelsocio       text,            -- 14
  niveles          text,            -- 15
  caracteristicas  text,            -- 16
  colorf           text,            -- 17 hex without '#'
  colorp           text,            -- 18 hex without '#'
  hcontacto        text,            -- 19 contact hours
  dias             text,            -- 20 ticked days of GvDiasVisita, comma-joined
  referencia       text,            -- 21
  tipo_contacto    text,            -- 22 "Cliente"
  agencia          text,            -- 23
  entrecalle1      text,            -- 24
  entrecalle2      text,            -- 25
  codigovisita     text,            -- 26
  accion           text,            -- 27
  nopago           text,            -- 28
  orden            text,            -- 29
  dato30           text,            -- 30
  dato31           text,            -- 31
  dato32           text,            -- 32
  dato33           text,            -- 33
  folio            text,            -- 34
  segmento         text,            -- 35
  alta             timestamp NOT NULL DEFAULT now()
);

-- Label rules. Types with a discount take 1-99, the ones without a capital reduction only 0.
-- Prefix: P, then F (Front End), B (Back End) or A (subproduct ADELA), then the type's code.
INSERT INTO etiquetas_nego (tipo, producto, subprod, descuento_min, descuento_max, prefijo)
SELECT t.tipo, p.producto, p.subprod, t.dmin, t.dmax, 'P' || p.letra || t.codigo
FROM (VALUES ('Pago Unico', 1, 99, 'U'),
             ('Pago Unico Sin Quita De Capital', 0, 0, 'US'),
             ('Pago A 90 Dias', 1, 99, 'N'),
             ('Pago A 90 Dias Sin Quita De Capital', 0, 0, 'NS'),
             ('Pago A 12 Meses', 1, 99, 'S12'),
             ('Pago A 36 Meses', 1, 99, 'S36'),
             ('Pago A 60 Meses', 1, 99, 'S60'),
             ('Plan De Pagos Sin Quita De Capital', 0, 0, 'PS')) AS t (tipo, dmin, dmax, codigo),
     (VALUES ('Front End', '*', 'F'), ('Back End', '*', 'B'), ('Front End', 'ADELA', 'A'), ('Back End', 'ADELA', 'A')) AS p (producto, subprod, letra);

INSERT INTO visitadores VALUES ('visitador1', 'JORGE VISITADOR'), ('visitador2', 'ELENA VISITADORA');

-- A visit already stored for credit 1000000005; its list values are items of the visit screen.
INSERT INTO visitas (credito, producto, visitador, usuario, fecha_visita, grupo, resultado_valor, resultado, dato9,
  comentario, nombre, parentesco, tipodomicilio, nivelsocio, niveles, caracteristicas, colorf, colorp, hcontacto,
  dias, referencia, tipo_contacto, agencia, entrecalle1, entrecalle2, codigovisita, accion, nopago, orden,
  dato30, dato31, dato32, dato33, folio, segmento, alta)
VALUES ('1000000005', 'Front End', 'visitador1', 'agente1', to_char(current_date - 10, 'DD/MM/YYYY') || ' 10:30', 'GD',
  'GDCC,1,1', 'CONTACTO CON CLIENTE', '', 'SE VISITO AL CLIENTE EN SU DOMICILIO', 'LUIS MARTINEZ RUIZ', 'Titular',
  'Casa Sola', 'C+', '2', 'Propia', 'FFFFFF', '8B4513', '09:0018:00', 'Lunes,Miércoles', 'FRENTE AL PARQUE HIDALGO',
  'Cliente', 'AG01', 'CALLE NORTE 12', 'CALLE SUR 14', 'V01', 'LLAMAR', 'NP03', '2', '', '', '', '', 'F-0001', 'SEG B',
  now() - interval '10 days');

-- Credit 1000000006: a copy of 1000000001 for another client, with a promise in force of two
-- monthly instalments.
CREATE TEMP TABLE credito_nuevo AS SELECT * FROM creditos WHERE pr_mc_credito = '1000000001';
UPDATE credito_nuevo SET pr_mc_credito = '1000000006', pr_cd_nombre = 'SOFIA HERRERA CRUZ', pr_cf_numcliente = 'C0006',
  pr_cd_rfc = 'HECS850303EF3', pr_cd_email = 'sofia@example.com';
INSERT INTO creditos SELECT * FROM credito_nuevo;
DROP TABLE credito_nuevo;
INSERT INTO aplicacion VALUES ('1000000006', 'LLAMAR', 'NP01');

INSERT INTO promesas (credito, usuario, alta) VALUES ('1000000006', 'agente1', now() - interval '2 days');
INSERT INTO promesa_pagos (promesa, credito, producto, monto, fecha, fecha_texto, usuario, gestion, numero_pago, medio,
  agencia, grupo, resultado, subcodigo, dato13, comentario, dato15, telefono, entrante, codigo, ultimo_pago, dato20,
  etiqueta, dato22, frecuencia, compras_disp, monto_negociado, dato26, correo, orden, call_id, telefono_marcado,
  total_pagos, alta)
SELECT currval('promesas_id_seq'), '1000000006', 'Front End', 4000.00, f, to_char(f, 'DD/MM/YYYY'), 'agente1',
  'Negociacion', n::text, 'Telefonica', 'AG01', 'PR', 'NEGOCIACIÓN', 'N1', '',
  '5512345678 OUT S 8000 PI 4000 ' || to_char(current_date + 5, 'DDMMYY'), '', '5512345678', '0', 'CB01',
  CASE WHEN n = 2 THEN '1' ELSE '0' END, '', 'PFN20', '', 'MONTHLY', '10000.00', '8000', '', '', '2', '', '', '2',
  now() - interval '2 days'
FROM (VALUES (1, current_date + 5), (2, (current_date + 5 + interval '1 month')::date)) AS v (n, f);
