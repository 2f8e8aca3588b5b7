-- Demo credits for the special-negotiation screen: copies of 1000000001 (with its phones and
-- e-mail), one per job that writes, so that each can be tried on a fresh account.
--   4000000001 looking only (types, preview)      4000000006 promise in force, to cancel
--   4000000002 single payment saved               4000000007 DI dictamen with authorisation
--   4000000003 12-month plan saved                4000000008 rating a phone
--   4000000004 partial payment saved              4000000009 additional phones, e-mails, restrictions
--   4000000005 promise in force, to look at      4000000010 contact data validated (DDV)
--   4000000011 manual inbound contact saved       4000000012 restriction result and option saved
CREATE TEMP TABLE credito_base AS SELECT * FROM creditos WHERE pr_mc_credito = '1000000001';
CREATE TEMP TABLE especiales (n integer);
INSERT INTO especiales SELECT generate_series(1, 12);

INSERT INTO creditos
SELECT (jsonb_populate_record(b, jsonb_build_object('pr_mc_credito', (4000000000 + e.n)::text,
                                                    'pr_cf_numcliente', 'C4' || lpad(e.n::text, 3, '0')))).*
FROM credito_base b CROSS JOIN especiales e;

INSERT INTO aplicacion SELECT (4000000000 + n)::text, 'LLAMAR', 'NP01' FROM especiales;

INSERT INTO telefonos (credito, telefono, likes, fecha_like, dislikes, fecha_dislike, tag, tipo_campo, campo, imagen, estatus, fecha_estatus)
SELECT (4000000000 + e.n)::text, t.telefono, t.likes, t.fecha_like, t.dislikes, t.fecha_dislike, t.tag, t.tipo_campo, t.campo, t.imagen, t.estatus, t.fecha_estatus
FROM telefonos t CROSS JOIN especiales e WHERE t.credito = '1000000001' ORDER BY e.n, t.id;

INSERT INTO correos (credito, correo) SELECT (4000000000 + n)::text, 'cliente@example.com' FROM especiales;

-- The client of 4000000001 asked never to be called at this number.
INSERT INTO lista_negra VALUES ('C4001', '5599999999');

-- 4000000005 and 4000000006 carry a copy of the promise in force of 1000000006.
INSERT INTO promesas (credito, usuario, alta)
SELECT c, usuario, alta FROM promesas, (VALUES ('4000000005'), ('4000000006')) v (c)
WHERE credito = '1000000006' AND estatus = 'VIGENTE';
INSERT INTO promesa_pagos (promesa, credito, producto, monto, fecha, fecha_texto, usuario, gestion, numero_pago, medio,
  agencia, grupo, resultado, subcodigo, dato13, comentario, dato15, telefono, entrante, codigo, ultimo_pago, dato20,
  etiqueta, dato22, frecuencia, compras_disp, monto_negociado, dato26, correo, orden, call_id, telefono_marcado,
  total_pagos, alta)
SELECT n.id, n.credito, g.producto, g.monto, g.fecha, g.fecha_texto, g.usuario, g.gestion, g.numero_pago, g.medio,
  g.agencia, g.grupo, g.resultado, g.subcodigo, g.dato13, g.comentario, g.dato15, g.telefono, g.entrante, g.codigo,
  g.ultimo_pago, g.dato20, g.etiqueta, g.dato22, g.frecuencia, g.compras_disp, g.monto_negociado, g.dato26, g.correo,
  g.orden, g.call_id, g.telefono_marcado, g.total_pagos, g.alta
FROM promesa_pagos g JOIN promesas p ON p.id = g.promesa AND p.credito = '1000000006' AND p.estatus = 'VIGENTE'
JOIN promesas n ON n.credito IN ('4000000005', '4000000006')
ORDER BY n.id, g.id;

DROP TABLE especiales;
DROP TABLE credito_base;
