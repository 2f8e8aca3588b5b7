-- Balances of each credit at the time it was assigned (read by InformacionFinanciera through
-- Class_Hist_Asignacion); amounts as plain numeric text, like creditos. The latest assignment counts.

CREATE TABLE hist_asignacion (
  hist_as_credito text NOT NULL REFERENCES creditos,
  hist_as_fechasigna date NOT NULL,
  hist_as_comprasdisp text,
  hist_as_saldoactual text,
  hist_as_saldovencido text,
  hist_as_comisiones text,
  hist_as_gastoscbz text,
  hist_as_interesesordinarios text,
  hist_as_ivainteresordinario text,
  hist_as_interesmoratorstasa text,
  hist_as_ivaintermoratorio text,
  hist_as_interesmoratotardio text,
  hist_as_onusoffus text,
  PRIMARY KEY (hist_as_credito, hist_as_fechasigna)
);

-- 1000000005 has no assignment history.
INSERT INTO hist_asignacion VALUES
  ('1000000001', '2026-11-01', '10500.00', '11250.00', '3100.00', '300.00', '200.00', '1350.00', '216.00', '40.00', '6.40', '270.00', 'ONUS'),
  ('1000000002', '2026-10-15', '26000.00', '29800.75', '8400.00', '320.00', '230.00', '1420.00', '227.20', '42.50', '6.80', '285.00', 'OFFUS'),
  ('1000000003', '2026-09-20', '5200.00', '5900.00', '3000.00', '280.00', '210.00', '1300.00', '208.00', '38.00', '6.08', '260.00', 'ONUS'),
  ('1000000004', '2026-11-05', '18200.00', '19500.00', '3200.00', '330.00', '240.00', '1480.00', '236.80', '44.00', '7.04', '295.00', 'ONUS');
