-- Demo credits for the phone negotiation (Negociaciones): copies of 1000000001 (client C0001,
-- all plan rates) and one of 1000000004 (8ZGY), each with the phones and e-mail of its original,
-- so that each saved negotiation has a credit of its own. 2000000009 carries a promise in force
-- like 1000000006; 2000000010 is withdrawn ("Retirada").
CREATE TEMP TABLE copias (credito text, original text, nombre text, estatus text);
INSERT INTO copias VALUES
  ('2000000001', '1000000001', 'ROBERTO SALAS PEÑA', 'Vigente'),
  ('2000000002', '1000000001', 'GABRIELA NUÑEZ ORTIZ', 'Vigente'),
  ('2000000003', '1000000001', 'FERNANDO IBARRA LUNA', 'Vigente'),
  ('2000000004', '1000000004', 'PATRICIA VEGA ROJAS', 'Vigente'),
  ('2000000005', '1000000001', 'MIGUEL CASTRO MORA', 'Vigente'),
  ('2000000006', '1000000001', 'LORENA AGUILAR PAZ', 'Vigente'),
  ('2000000007', '1000000001', 'RAUL MENDOZA SOLIS', 'Vigente'),
  ('2000000008', '1000000001', 'TERESA CAMPOS LARA', 'Vigente'),
  ('2000000009', '1000000001', 'HECTOR FUENTES RIOS', 'Vigente'),
  ('2000000010', '1000000001', 'CLAUDIA REYES VARGAS', 'Retirada'),
  ('2000000011', '1000000001', 'JAVIER OROZCO TAPIA', 'Vigente'),
  ('2000000012', '1000000001', 'ADRIANA SERRANO GIL', 'Vigente');

INSERT INTO creditos
SELECT (jsonb_populate_record(c, jsonb_build_object('pr_mc_credito', k.credito, 'pr_cd_nombre', k.nombre, 'pr_mc_estatus', k.estatus))).*
FROM creditos c JOIN copias k ON k.original = c.pr_mc_credito;

INSERT INTO aplicacion SELECT k.credito, a.accion, a.nopago FROM copias k JOIN aplicacion a ON a.credito = k.original;

INSERT INTO telefonos (credito, telefono, likes, fecha_like, dislikes, fecha_dislike, tag, tipo_campo, campo, imagen, estatus, fecha_estatus)
SELECT k.credito, t.telefono, t.likes, t.fecha_like, t.dislikes, t.fecha_dislike, t.tag, t.tipo_campo, t.campo, t.imagen, t.estatus, t.fecha_estatus
FROM copias k JOIN telefonos t ON t.credito = k.original ORDER BY k.credito, t.id;

INSERT INTO correos (credito, correo) SELECT k.credito, c.correo FROM copias k JOIN correos c ON c.credito = k.original;

-- The promise in force of 2000000009: two monthly instalments of 4000, as 1000000006 has.
INSERT INTO promesas (credito, usuario, alta) VALUES ('2000000009', 'agente1', now() - interval '2 days');
INSERT INTO promesa_pagos (promesa, credito, producto, monto, fecha, fecha_texto, usuario, gestion, numero_pago, medio,
  agencia, grupo, resultado, subcodigo, comentario, telefono, entrante, codigo, ultimo_pago, etiqueta, frecuencia,
  compras_disp, monto_negociado, orden, total_pagos, alta)
SELECT currval('promesas_id_seq'), '2000000009', 'Front End', 4000.00, f, to_char(f, 'DD/MM/YYYY'), 'agente1',
  'Negociacion', n::text, 'Telefonica', 'AG01', 'PR', 'NEGOCIACIÓN', 'N1', '5512345678 OUT S 8000', '5512345678', '0',
  'CB01', CASE WHEN n = 2 THEN '1' ELSE '0' END, 'PFN20', 'MONTHLY', '10000.00', '8000', '2', '2', now() - interval '2 days'
FROM (VALUES (1, current_date + 5), (2, (current_date + 5 + interval '1 month')::date)) AS v (n, f);

DROP TABLE copias;
