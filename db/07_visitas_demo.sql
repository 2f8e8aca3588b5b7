-- Visits: copies of demo credits that the visit screen saves on, each with its phones and
-- aplicacion row. 3000000001-3000000002 and 3000000005 copy 1000000005 (contact data to validate
-- today); 3000000003 is that copy with a DI code (its saves need an authoriser); 3000000004
-- copies 1000000006 with its promise in force.
CREATE TEMP TABLE copias (credito text, origen text, codigo text);
INSERT INTO copias VALUES ('3000000001', '1000000005', NULL), ('3000000002', '1000000005', NULL),
  ('3000000003', '1000000005', 'DI01'), ('3000000004', '1000000006', NULL), ('3000000005', '1000000005', NULL);

DO $$
DECLARE k record;
BEGIN
  FOR k IN SELECT * FROM copias LOOP
    CREATE TEMP TABLE credito_copia AS SELECT * FROM creditos WHERE pr_mc_credito = k.origen;
    UPDATE credito_copia SET pr_mc_credito = k.credito, pr_mc_codigo = coalesce(k.codigo, pr_mc_codigo),
      pr_cf_numcliente = 'C3' || right(k.credito, 4);
    INSERT INTO creditos SELECT * FROM credito_copia;
    DROP TABLE credito_copia;
  END LOOP;
END $$;

INSERT INTO aplicacion SELECT k.credito, a.accion, a.nopago FROM aplicacion a JOIN copias k ON k.origen = a.credito;

INSERT INTO telefonos (credito, telefono, likes, fecha_like, dislikes, fecha_dislike, tag, tipo_campo, campo, imagen, estatus, fecha_estatus)
SELECT k.credito, t.telefono, t.likes, t.fecha_like, t.dislikes, t.fecha_dislike, t.tag, t.tipo_campo, t.campo, t.imagen, t.estatus, t.fecha_estatus
FROM telefonos t JOIN copias k ON k.origen = t.credito ORDER BY t.id;

INSERT INTO correos (credito, correo) SELECT k.credito, c.correo FROM correos c JOIN copias k ON k.origen = c.credito;

INSERT INTO promesas (credito, usuario, alta)
SELECT k.credito, p.usuario, p.alta FROM promesas p JOIN copias k ON k.origen = p.credito WHERE p.estatus = 'VIGENTE';
INSERT INTO promesa_pagos (promesa, credito, producto, monto, fecha, fecha_texto, usuario, gestion, numero_pago, medio,
  agencia, grupo, resultado, subcodigo, dato13, comentario, dato15, telefono, entrante, codigo, ultimo_pago, dato20,
  etiqueta, dato22, frecuencia, compras_disp, monto_negociado, dato26, correo, orden, call_id, telefono_marcado,
  total_pagos, alta)
SELECT n.id, n.credito, g.producto, g.monto, g.fecha, g.fecha_texto, g.usuario, g.gestion, g.numero_pago, g.medio,
  g.agencia, g.grupo, g.resultado, g.subcodigo, g.dato13, g.comentario, g.dato15, g.telefono, g.entrante, g.codigo,
  g.ultimo_pago, g.dato20, g.etiqueta, g.dato22, g.frecuencia, g.compras_disp, g.monto_negociado, g.dato26, g.correo,
  g.orden, g.call_id, g.telefono_marcado, g.total_pagos, g.alta
FROM promesa_pagos g JOIN promesas p ON p.id = g.promesa AND p.estatus = 'VIGENTE'
JOIN copias k ON k.origen = p.credito JOIN promesas n ON n.credito = k.credito AND n.estatus = 'VIGENTE'
ORDER BY g.id;

DROP TABLE copias;
