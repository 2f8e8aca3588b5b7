Public Module Class_Sesion

    ' Mode 1: the user of that login and password (p2), with the licence count.
    ' Mode 3: Cuantas, the count of open sessions of the user. Mode 7: every open session.
    Public Function LlenarElementos(ByVal Usuario As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal Modo As Integer, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String) As DataSet
        Select Case Modo
            Case 1
                Return Consulta("SELECT l.*, (SELECT numero FROM licencias) AS licencias FROM cat_login l WHERE cat_lo_usuario = @p1 AND cat_lo_contrasena = @p2", "ELEMENTOS", Usuario, p2)
            Case 3
                Return Consulta("SELECT count(*)::text AS cuantas FROM sesiones WHERE usuario = @p1", "ELEMENTOS", Usuario)
            Case 7
                Return Consulta("SELECT usuario, ip, to_char(hora, 'DD/MM/YYYY HH24:MI:SS') AS hora, productos FROM sesiones ORDER BY hora", "ELEMENTOS")
        End Select
        Return Nothing
    End Function

End Module
