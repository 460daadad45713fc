Imports System.IO

Public Class Form2

    Public Cn As ADODB.Connection
    ' variable publica conexion SQL master
    Public MiBase As ADODB.Connection
    ' variable publica conexion p.e. SIDOPE
    Public Rs As ADODB.Recordset
    ' variable publica conjunto de registros
    Public Rc As ADODB.Recordset
    ' variable publica conjunto de registros del control
    Dim x As Long
    Dim Hex As String
    Dim ObjMacAdress As String
    Dim Hex0 As String
    Dim IdReg As String
    Dim Keys As String
    ' Variables en uso
    Dim colNetAdapters As Object
    Dim objWMIService As Object
    Dim strComputer As String
    ' variable para computoda

    Private Sub Consulta()
        Try ' Activa el control de errores de VB
            With Rc ' con recordset de conexion rs
                ' The recordset is closed at the end of this block even when CONTROL is empty, so
                ' Rc is free for Licencia to reopen.
                .Open("SELECT *FROM CONTROL", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)  ' abre la tabla Control
                If Not .EOF Then ' si el record set no esta vacio
                    If Not IsDBNull(.Fields("COD_SUC").Value) Then TextBox1.Text = .Fields("COD_SUC").Value
                    If Not IsDBNull(.Fields("NRO_SUC").Value) Then TextBox2.Text = .Fields("NRO_SUC").Value
                    If Not IsDBNull(.Fields("NOM_SUC").Value) Then TextBox3.Text = .Fields("NOM_SUC").Value
                    If Not IsDBNull(.Fields("RIF_SUC").Value) Then TextBox4.Text = .Fields("RIF_SUC").Value
                    If Not IsDBNull(.Fields("DIR_SUC").Value) Then TextBox5.Text = .Fields("DIR_SUC").Value
                    If Not IsDBNull(.Fields("TLF_SUC").Value) Then TextBox6.Text = .Fields("TLF_SUC").Value
                    If Not IsDBNull(.Fields("TLF_SUC1").Value) Then TextBox7.Text = .Fields("TLF_SUC1").Value
                    If Not IsDBNull(.Fields("CIU_SUC").Value) Then TextBox8.Text = .Fields("CIU_SUC").Value

                    ' The fields are locked once a company record exists, so its codes cannot be
                    ' changed from this screen.
                    TextBox1.Enabled = False
                    TextBox2.Enabled = False
                    TextBox3.Enabled = False
                    TextBox4.Enabled = False
                    TextBox5.Enabled = False
                    TextBox6.Enabled = False
                    TextBox7.Enabled = False
                    TextBox8.Enabled = False
                End If
                .Close()
            End With

        Catch erro As Exception
            MessageBox.Show(erro.Message)
        End Try
    End Sub

    Private Sub Registro()
        Cn = New ADODB.Connection
        ' Variable para la conexion inicial
        Try
            With Cn
                ' This uses SQL Server login credentials against master. Form2_Load connects with
                ' Windows integrated security instead, so the two connections can run as different
                ' identities.
                .ConnectionString = "driver={SQL Server};server=" & Server & "\" & Instance & ";uid=" & User & ";pwd=" & Password & ";database=master"
                .CommandTimeout = 30
                .Open()
            End With

        Catch erro As Exception
            ' If master cannot be reached, the whole process ends here, before any licence or
            ' catalogue rows are written.
            MessageBox.Show(erro.Message)
            End
        End Try

        Try
            ' Both tables are created in master, not in the shop database, so they are shared by
            ' every database on this instance. If they already exist, the error is only shown and
            ' setup goes on, so Licencia still runs against the existing tables.
            Cn.Execute("CREATE TABLE spt_fallback_dbs (xserautorize nvarchar(40) null,xserlegit NVARCHAR(12) NULL,xserdate SMALLDATETIME NULL,xsereg NVARCHAR(24) NULL,xserlic NVARCHAR(12) NULL,xsersta NVARCHAR(1) NULL)")
            Cn.Execute("CREATE TABLE spt_fallback_demo (xseridday INT IDENTITY(1,1) NOT NULL,xserdemodate SMALLDATETIME NULL,xserdemoreg NVARCHAR(12) NULL)")

        Catch erro As Exception
            ' The "please wait" label is hidden before the message box, so it does not stay
            ' painted over the form while the box is up.
            Label8.Visible = False
            Application.DoEvents()
            MessageBox.Show(erro.Message)
        End Try
    End Sub

    Private Sub Licencia()
        Dim objitem As Object
        strComputer = "."
        ' This is a WMI query on the local machine ("."). Only adapters with IP enabled are
        ' listed.
        objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\cimv2")
        colNetAdapters = objWMIService.ExecQuery _
                ("Select * from Win32_NetworkAdapterConfiguration where IPEnabled=TRUE")
        ' Each pass overwrites ObjMacAdress, so only the last adapter WMI returns is used. With no
        ' adapter it stays Nothing, Len gives 0, the loop below does nothing, and IdReg and Keys
        ' stay empty.
        For Each objitem In colNetAdapters
            ObjMacAdress = objitem.MACAddress
        Next

        ' Colons are skipped. Keys collects the raw hex digits, and each digit or letter becomes a
        ' two-character pair: 0-5 get a letter prefix, 6-9 get the same prefix as 0-3, and A-F get
        ' a digit suffix. For example, "00:1A" gives Keys "001A", Hex0 "A0A0" flushed to IdReg,
        ' then "B1A6", so IdReg is "A0A0B1A6". A 12-digit MAC fills xserlic NVARCHAR(12) and
        ' xsereg NVARCHAR(24).
        For x As Long = 1 To Len(ObjMacAdress)
            If Not Mid(ObjMacAdress, x, 1) = ":" Then
                Hex = Mid(ObjMacAdress, x, 1)
                Keys = Keys & Hex
                ' These checks run in sequence on the updated Hex. Once a digit has become two
                ' characters it no longer equals any single letter tested further down, so each
                ' character is rewritten at most once.
                If Hex = "0" Or Hex = "6" Then
                    Hex = "A" & Hex
                End If
                If Hex = "1" Or Hex = "7" Then
                    Hex = "B" & Hex
                End If
                If Hex = "2" Or Hex = "8" Then
                    Hex = "C" & Hex
                End If
                If Hex = "3" Or Hex = "9" Then
                    Hex = "D" & Hex
                End If
                If Hex = "4" Then
                    Hex = "E" & Hex
                End If
                If Hex = "5" Then
                    Hex = "F" & Hex
                End If
                If Hex = "A" Then
                    Hex = Hex & "6"
                End If
                If Hex = "B" Then
                    Hex = Hex & "7"
                End If
                If Hex = "C" Then
                    Hex = Hex & "8"
                End If
                If Hex = "D" Then
                    Hex = Hex & "9"
                End If
                If Hex = "E" Then
                    Hex = Hex & "4"
                End If
                If Hex = "F" Then
                    Hex = Hex & "5"
                End If
                ' Hex0, IdReg and Keys are class fields and are never cleared here, so each call
                ' appends to what earlier calls left.
                Hex0 = Hex0 & Hex
                ' Pairs are moved into IdReg four characters at a time. Only a length of exactly 4
                ' flushes, so a character outside 0-9 and A-F adds a single character and shifts
                ' that grouping.
                If Len(Hex0) = 4 Then
                    IdReg = IdReg & Hex0
                    Hex0 = Nothing
                End If
            End If
        Next
        With Rc
            .Open("SELECT *FROM spt_fallback_dbs", Cn, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
            ' The licence row is written only while the table is empty, so one row per SQL Server
            ' instance is kept. A later run on another machine does not replace it. The name and
            ' ID come from the form and are quoted through SqlTexto.
            If .EOF Then
                ' Today is concatenated in the machine's short date format, so the server must be
                ' able to parse that format into SMALLDATETIME.
                Cn.Execute("INSERT INTO spt_fallback_dbs (xserautorize,xserlegit,xserdate,xsereg,xserlic,xsersta) VALUES ('" & SqlTexto(TextBox3.Text) & "','" & SqlTexto(TextBox4.Text) & "','" & Today & "','" & IdReg & "','" & Keys & "','D')")
            End If
            .Close()
        End With
    End Sub

    Private Function Actualiza() As Boolean
        Dim m As String
        Dim a As String

        Try ' Activa el control de errores de VB
            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla de Control
            With Rs ' con recordset de conexion rs
                .Open("SELECT *FROM CONTROL", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)  ' abre la tabla Control
                ' Each table below is seeded only when it is empty, so running setup again adds no
                ' duplicate catalogue rows. All blocks share one Try, so the first failing
                ' statement skips every table after it.
                If .EOF Then
                    ' Concatenating Nothing produces an empty string, so those columns receive ''.
                    ' The numeric defaults are likewise sent as quoted text and left for the
                    ' server to convert.
                    MiBase.Execute("INSERT INTO CONTROL (ULT_MONTU,ULT_CRIST,ULT_LCONT,ULT_LIQUI,ULT_MISCE,ULT_LSOL,ULT_CARGO,ULT_FACT,ULT_ABON,ULT_ORDEN,ULT_PRESU,COD_SUC,NOM_SUC,CLAVE,TLF_SUC,TLF_SUC1,RIF_SUC,DIR_SUC,DIR_SUC2,FEC_CIER,NRO_DEV,ULT_CRED,FONDO,FEC_RES,FEC_LIS,NRO_AJUSTE,NIT_SUC,NRO_SAL,LINEAS,VEN_NC,CIU_SUC,ULT_N_ENVI,ULT_AJUSTE,TIPO_SUC,NRO_SUC,FEC_N_SIST,ULT_N_PEDI,ULT_N_RECE,ULT_N_AJUS,COD_PROV,ULT_N_REPE,ULT_CREABO,ULT_N_ENV,SERIAL,RESPUESTA,IMPRESORA,Nro_Reg,ULT_PRE,ZEBRA,IMPUESTO,ULT_RETENCION,COPIAS,CONFIG_IMP,PORT,ADM,RUTA,NENTREGA) VALUES ('','','','','','','','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" & SqlTexto(TextBox1.Text) & "','" & SqlTexto(TextBox3.Text) & "','2525','" & SqlTexto(TextBox6.Text) & "','" & SqlTexto(TextBox7.Text) & "','" & SqlTexto(TextBox4.Text) & "','" & SqlTexto(TextBox5.Text) & "','" & Nothing & "','" & Today & "','0','" & 0 & "','" & 0 & "','" & Today & "','" & Today & "','0',Null,'" & 0 & "',Null,Null,'" & SqlTexto(TextBox8.Text) & "','" & 0 & "','" & 0 & "','N','" & SqlTexto(TextBox2.Text) & "','" & Today & "','" & 0 & "','" & 0 & "','" & 0 & "',Null,'" & 0 & "','" & 0 & "','" & 0 & "','" & Nothing & "','" & Nothing & "','N','" & 0 & "','" & 0 & "','G','" & 16 & "','" & 0 & "','" & 1 & "','" & Nothing & "','" & Nothing & "','N','" & Nothing & "','X')")
                    ' This UPDATE has no WHERE clause. It relies on CONTROL holding only the row
                    ' inserted just above.
                    MiBase.Execute("update control set firmver = '', PVPFactor = '" & 30 & "', TOT_IGTF = '" & Nothing & "', sFicha = '" & Nothing & "', Taller = '" & Nothing & "', PVPMonExt = '" & Nothing & "', PVPMonLib = '" & Nothing & "', PVPMonImp = '" & Nothing & "', IGTF = '" & Nothing & "', ConfTick = '" & Nothing & "'")
                Else
                    ' When a CONTROL row already exists, only the descriptive company fields are
                    ' rewritten. COD_SUC and NRO_SUC are left as stored.
                    MiBase.Execute("UPDATE CONTROL SET NOM_SUC = '" & SqlTexto(TextBox3.Text) & "', TLF_SUC = '" & SqlTexto(TextBox6.Text) & "', TLF_SUC1 = '" & SqlTexto(TextBox7.Text) & "', RIF_SUC = '" & SqlTexto(TextBox4.Text) & "', DIR_SUC = '" & SqlTexto(TextBox5.Text) & "', CIU_SUC = '" & SqlTexto(TextBox8.Text) & "'")
                End If
                .Close()
            End With

            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla cargos
            With Rs ' con recordset de conexion rs
                .Open("SELECT *FROM CARGOS", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)   ' abre la tabla cargos
                If .EOF Then
                    ' The 'INF' job code seeded here is the cod_car given to both default
                    ' employees in EMPL below.
                    MiBase.Execute("Insert Into CARGOS (Cod_Car,Des_Car,Atendido,Entregado,Aten_Entr,V_Directa,Examen_OPT,Gerente,Autor_dsct,penalizado) Values ('INF', 'SISTEMAS', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "')")
                    MiBase.Execute("Insert Into CARGOS (Cod_Car,Des_Car,Atendido,Entregado,Aten_Entr,V_Directa,Examen_OPT,Gerente,Autor_dsct,penalizado) Values ('VEN', 'ASESOR OPTICO', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "')")
                    MiBase.Execute("Insert Into CARGOS (Cod_Car,Des_Car,Atendido,Entregado,Aten_Entr,V_Directa,Examen_OPT,Gerente,Autor_dsct,penalizado) Values ('OPT', 'OPTOMETRISTA', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "')")
                    MiBase.Execute("Insert Into CARGOS (Cod_Car,Des_Car,Atendido,Entregado,Aten_Entr,V_Directa,Examen_OPT,Gerente,Autor_dsct,penalizado) Values ('GER', 'GERENTE', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "')")
                End If
                .Close()
            End With
            ' end esta rutina genero la escritura en disco fisico
            ' en la tabla cargos

            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla color
            With Rs ' con recordset de conexion rs
                .Open("SELECT *FROM COLOR", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)  ' abre la tabla color 
                If .EOF Then
                    MiBase.Execute("Insert Into COLOR (LENTE,COLOR,DES_COLOR) Values ('" & 1 & "', 'NA', 'NO APLICA')")
                    MiBase.Execute("Insert Into COLOR (LENTE,COLOR,DES_COLOR) Values ('" & 2 & "', 'NA', 'NO APLICA')")
                End If
                .Close()
            End With
            ' end esta rutina genero la escritura en disco fisico
            ' en la tabla color

            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla empleados

            With Rs ' con recordset de conexion rs
                .Open("SELECT *FROM EMPL", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)  ' abre la tabla empl 
                If .EOF Then
                    ' Employee codes 00001 and 00002 are the USUARIO values used for CLAVE and
                    ' ACCESO below, and 00001 is also the COD_EMP in TASACAM.
                    MiBase.Execute("Insert Into EMPL (cod_emp,Nombre,cod_car,fec_ing,status) Values ('00001', 'SIDOPE', 'INF', '" & Today & "', 'A' )")
                    MiBase.Execute("Insert Into EMPL (cod_emp,Nombre,cod_car,fec_ing,status) Values ('00002', 'DEMO', 'INF', '" & Today & "', 'A' )")
                End If
                .Close()
            End With
            ' end esta rutina genero la escritura en disco fisico
            ' en la tabla empl

            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla acceso

            With Rs ' con recordset de conexion rs
                .Open("SELECT *FROM ACCESO", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)  ' abre la tabla acceso 
                ' Only ACCESO is tested for emptiness, yet CLAVE is filled in the same block. A
                ' CLAVE that already has these users while ACCESO is empty would get them inserted
                ' again.
                If .EOF Then
                    MiBase.Execute("Insert Into CLAVE (CLAVE,NIVEL,USUARIO,INCLUIR,MODIFICAR,ELIMINAR) Values ('" & SqlTexto(ClaveSidope) & "', '99', '00001', 'Y', 'Y', 'Y')")
                    ' The ACCESO row must exist before the three UPDATEs that follow, because they
                    ' match on Usuario and otherwise change nothing. The permission columns are
                    ' split across three statements, and each one sets the same 'O' value.
                    MiBase.Execute("Insert Into ACCESO (USUARIO) Values ('00001')")
                    MiBase.Execute("Update ACCESO set REGCLIE = 'O', REGEXAM = 'O', ASIGSOB = 'O', VTAORD = 'O', VTADIR = 'O', PRESU = 'O', CAJA = 'O', DEVCLIE = 'O', CIERDIA = 'O', REICLIE = 'O', DESINORD = 'O', SALIINV = 'O', MONTAJE = 'O', REIMFAC = 'O', REIMORD = 'O', REIMNCR = 'O', REIMABO = 'O', COMPROV = 'O', DEVPROV = 'O', NCPROV = 'O', LIBRCOM = 'O', ACTPREC = 'O', ENVSOBR = 'O', OTRAACT = 'O', CIERMES = 'O', AJUSINV = 'O', CLAVE = 'O', AJUSRES = 'O', SINCRSIS = 'O', CONSORD = 'O', CONSVTA = 'O', CONSPRO = 'O' Where Usuario = '00001'")
                    MiBase.Execute("Update ACCESO set IMPART = 'O', IMPVALO = 'O', IMPMONINV = 'O', IMPRESE = 'O', IMPEACVSVE = 'O', IMPRESDIA= 'O', IMPETIQ = 'O', IMPLIBINV = 'O', IMPCOSRENT = 'O', IMPCOSVTA = 'O', IMPROTAVTA = 'O', IMPVTATPOT = 'O', IMPANVTAME = 'O', IMPREVTAME = 'O', IMPCOMISVT = 'O', IMPLIBRVTA = 'O', IMPANALVTA = 'O', IMPSOBPEND = 'O', IMPDESINC = 'O', IMPORDLAB = 'O', IMPTRAREP = 'O', IMPPLANTRA = 'O', IMPAJUSINV = 'O', IMPENTMER = 'O', IMPCAJPAG = 'O', IMPNCDEV = 'O', IMPLISTCLI = 'O' Where Usuario = '00001'")
                    MiBase.Execute("Update ACCESO set MANMONE = 'O', MANTARJ = 'O', MANTBAN = 'O', MANCLIE = 'O', MANINGEM = 'O', MANCARG = 'O', MANPROF = 'O', MANLINSUB = 'O', MANCOLOR = 'O', MANCASPRO = 'O', MANPRODU = 'O', MANCOSTO = 'O', MANREGCON = 'O', MANTLAB = 'O', ASISPANT = 'O', ASISIMPR = 'O', IMPFISCA = 'O', AUTDESC = 'O', PENALEMP = 'O' Where Usuario = '00001'")

                    ' The second user gets the same level and the same permission set as 00001.
                    ' Only the CLAVE value differs. Both come from the settings file.
                    MiBase.Execute("Insert Into CLAVE (CLAVE,NIVEL,USUARIO,INCLUIR,MODIFICAR,ELIMINAR) Values ('" & SqlTexto(ClaveDemo) & "', '99', '00002', 'Y', 'Y', 'Y')")
                    MiBase.Execute("Insert Into ACCESO (USUARIO) Values ('00002')")
                    MiBase.Execute("Update ACCESO set REGCLIE = 'O', REGEXAM = 'O', ASIGSOB = 'O', VTAORD = 'O', VTADIR = 'O', PRESU = 'O', CAJA = 'O', DEVCLIE = 'O', CIERDIA = 'O', REICLIE = 'O', DESINORD = 'O', SALIINV = 'O', MONTAJE = 'O', REIMFAC = 'O', REIMORD = 'O', REIMNCR = 'O', REIMABO = 'O', COMPROV = 'O', DEVPROV = 'O', NCPROV = 'O', LIBRCOM = 'O', ACTPREC = 'O', ENVSOBR = 'O', OTRAACT = 'O', CIERMES = 'O', AJUSINV = 'O', CLAVE = 'O', AJUSRES = 'O', SINCRSIS = 'O', CONSORD = 'O', CONSVTA = 'O', CONSPRO = 'O' Where Usuario = '00002'")
                    MiBase.Execute("Update ACCESO set IMPART = 'O', IMPVALO = 'O', IMPMONINV = 'O', IMPRESE = 'O', IMPEACVSVE = 'O', IMPRESDIA= 'O', IMPETIQ = 'O', IMPLIBINV = 'O', IMPCOSRENT = 'O', IMPCOSVTA = 'O', IMPROTAVTA = 'O', IMPVTATPOT = 'O', IMPANVTAME = 'O', IMPREVTAME = 'O', IMPCOMISVT = 'O', IMPLIBRVTA = 'O', IMPANALVTA = 'O', IMPSOBPEND = 'O', IMPDESINC = 'O', IMPORDLAB = 'O', IMPTRAREP = 'O', IMPPLANTRA = 'O', IMPAJUSINV = 'O', IMPENTMER = 'O', IMPCAJPAG = 'O', IMPNCDEV = 'O', IMPLISTCLI = 'O' Where Usuario = '00002'")
                    MiBase.Execute("Update ACCESO set MANMONE = 'O', MANTARJ = 'O', MANTBAN = 'O', MANCLIE = 'O', MANINGEM = 'O', MANCARG = 'O', MANPROF = 'O', MANLINSUB = 'O', MANCOLOR = 'O', MANCASPRO = 'O', MANPRODU = 'O', MANCOSTO = 'O', MANREGCON = 'O', MANTLAB = 'O', ASISPANT = 'O', ASISIMPR = 'O', IMPFISCA = 'O', AUTDESC = 'O', PENALEMP = 'O' Where Usuario = '00002'")
                End If
                .Close()
            End With
            ' end esta rutina genero la escritura en disco fisico
            ' en la tabla acceso
            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla dbbackup
            With Rs ' con recordset de conexion rs
                .Open("SELECT *FROM DBBACKUP", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)  ' abre la tabla dbbackup 
                If .EOF Then
                    ' The backup path and time of day are fixed defaults. The branch code comes
                    ' from TextBox1.
                    MiBase.Execute("Insert Into DBBACKUP (COD_SUC,DIR_BACKUP,FEC_BACKUP,HOR_BACKUP,COD_USU) Values ('" & SqlTexto(TextBox1.Text) & "', 'C:\SIDOPE.BAK', '" & Today & "', '09:00:55 a.m.',null )")
                End If
                .Close()
            End With
            ' end esta rutina genero la escritura en disco fisico
            ' en la tabla dbbackup
            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla divisa
            With Rs ' con recordset de conexion rs
                .Open("SELECT *FROM DIVISA", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)  ' abre la tabla divisa
                If .EOF Then
                    MiBase.Execute("Insert Into DIVISA (TIPO_DIVI,DESCRIPCIO) Values ('USD', 'DOLARES')")
                    MiBase.Execute("Insert Into DIVISA (TIPO_DIVI,DESCRIPCIO) Values ('VEB', 'BOLIVARES')")
                End If
                .Close()
            End With
            ' end esta rutina genero la escritura en disco fisico
            ' en la tabla divisa

            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla fecha
            With Rs ' con recordset de conexion rs
                .Open("SELECT *FROM FECHA", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)  ' abre la tabla fecha
                If .EOF Then
                    ' Mid takes characters 4-5 and 7-10 of the short date string. These are the
                    ' month and year only when the culture formats dates as dd/MM/yyyy with
                    ' two-digit day and month.
                    m = Mid(Today, 4, 2)
                    a = Mid(Today, 7, 4)
                    MiBase.Execute("Insert Into FECHA (COD_SUC,FEC_DIA,MES_PROC,ANO_PROC) Values ('" & SqlTexto(TextBox1.Text) & "', '" & Today & "', '" & m & "', '" & a & "')")
                End If
                .Close()
            End With
            ' end esta rutina genero la escritura en disco fisico
            ' en la tabla fecha

            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla iva
            With Rs ' con recordset de conexion rs
                .Open("SELECT *FROM IVA", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)  ' abre la tabla iva
                If .EOF Then
                    ' The 16 here matches the Impuesto 16 given to the default products and the 16
                    ' written into CONTROL.
                    MiBase.Execute("Insert Into IVA (IMPUESTO,TIPO,FACTOR,T_IMP,POR_RETE,FEC_VIGPROV) Values (16, 'G', 1 , '1600', 75, '31/12/2017' )")
                End If
                .Close()
            End With
            ' end esta rutina genero la escritura en disco fisico
            ' en la tabla iva

            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla orirepe
            With Rs ' con recordset de conexion rs
                .Open("SELECT *FROM ORIREPE", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
                If .EOF Then
                    ' Origin codes 01-05 are the COD_ORIGEN values referred to by every SICAURE
                    ' cause seeded below, so ORIREPE is filled first.
                    MiBase.Execute("Insert Into ORIREPE (COD_ORIGEN,DESCRIPCIO) Values ('01', 'ORIGINADOS EN SUCURSAL')")
                    MiBase.Execute("Insert Into ORIREPE (COD_ORIGEN,DESCRIPCIO) Values ('02', 'ORIGINADOS POR ALMACEN')")
                    MiBase.Execute("Insert Into ORIREPE (COD_ORIGEN,DESCRIPCIO) Values ('03', 'ORIGINADOS POR LABORATORIO/MONTAJE')")
                    MiBase.Execute("Insert Into ORIREPE (COD_ORIGEN,DESCRIPCIO) Values ('04', 'ORIGINADOS POR MENSAJEROS O TRANSPORTE')")
                    MiBase.Execute("Insert Into ORIREPE (COD_ORIGEN,DESCRIPCIO) Values ('05', 'ORIGINADOS POR ENTES EXTERNOS')")
                End If
                .Close()
            End With
            ' end esta rutina genero la escritura en disco fisico
            ' en la tabla orirepe
            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla producto
            With Rs ' con recordset de conexion rs
                .Open("SELECT *FROM PRODUCTO", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)   ' abre la tabla producto
                If .EOF Then
                    ' Tipo_Pro 8 and 4 refer to the 'CARGOS' and 'LENTES DE CONTACTO' rows that
                    ' TIPOPRO receives later in this routine. Nothing here requires TIPOPRO to be
                    ' filled first.
                    MiBase.Execute("Insert Into PRODUCTO (Cod_Arti,Tipo_Pro,Des_Arti,Pvp_Arti,CAN_EXIS,CAN_RESE,COSTO,Status,Impuesto,Cod_Suc,Linea,Sub_Linea,Clase,Grupo_Pre,Fabri_Casa,Tipo_Visi,Color,Fec_Ing,FEC_VIG,FEC_MOD,COST_PROM,Cod_Prov,Modelo,PVP_ANT,PVP_NUE,Vtas_Grav,Comp_Grav,Cod_Alter,Inventario,Can_Vtas,Descuento) Values ('C095', '" & 8 & "', 'EXAMEN OPTOMETRICO', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "', 'A', '" & 16 & "', '" & SqlTexto(TextBox1.Text) & "', 'NA', 'NA', 'NA', 'NA', 'NA', 'NA', 'NA', '" & Today & "', '" & Today & "', '" & Today & "', '" & 0 & "', '" & Nothing & "', '" & Nothing & "', '" & 0 & "', '" & 0 & "', 'N', 'N', '" & Nothing & "', 'S', '" & 1 & "', '" & 100 & "')")
                    MiBase.Execute("Insert Into PRODUCTO (Cod_Arti,Tipo_Pro,Des_Arti,Pvp_Arti,CAN_EXIS,CAN_RESE,COSTO,Status,Impuesto,Cod_Suc,Linea,Sub_Linea,Clase,Grupo_Pre,Fabri_Casa,Tipo_Visi,Color,Fec_Ing,FEC_VIG,FEC_MOD,COST_PROM,Cod_Prov,Modelo,PVP_ANT,PVP_NUE,Vtas_Grav,Comp_Grav,Cod_Alter,Inventario,Can_Vtas,Descuento) Values ('4999999', '" & 4 & "', 'CODIGO GENERICO', '" & 0 & "', '" & 0 & "', '" & 0 & "', '" & 0 & "', 'A', '" & 16 & "', '" & SqlTexto(TextBox1.Text) & "', 'NA', 'NA', 'NA', 'NA', 'NA', 'NA', 'NA', '" & Today & "', '" & Today & "', '" & Today & "', '" & 0 & "', '" & Nothing & "', '" & Nothing & "', '" & 0 & "', '" & 0 & "', 'N', 'N', '" & Nothing & "', 'S', '" & 1 & "', '" & 100 & "')")
                End If
                .Close()
            End With
            ' end esta rutina genero la escritura en disco fisico
            ' en la tabla producto
            With Rs ' con recordset de conexion rs
                .Open("SELECT *FROM NOM_CATE", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)  ' abre la tabla Nom_cate
                If .EOF Then
                    MiBase.Execute("Insert Into NOM_CATE (COD_SISTE,COD_USO,COD_DEFI,DESCRIPCIO) Values ('', '06', 'NA', 'NO APLICA')")
                End If
                .Close()
            End With
            ' end esta rutina genero la escritura en disco fisico
            ' en la tabla Nom_cate
            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla salidas
            With Rs  ' con recordset de conexion rs
                .Open("SELECT *FROM SALIDAS", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)  ' abre la tabla salidas
                If .EOF Then
                    MiBase.Execute("Insert Into SALIDAS (COD_SALIDA,DES_SALIDA) Values ('" & 1 & "', 'ORDENES POR SERVICIO SIN VALOR')")
                    MiBase.Execute("Insert Into SALIDAS (COD_SALIDA,DES_SALIDA) Values ('" & 2 & "', 'DESCARGA INV.CONSUMO INTERNO')")
                    MiBase.Execute("Insert Into SALIDAS (COD_SALIDA,DES_SALIDA) Values ('" & 3 & "', 'CAMBIO POR GARANTIA')")
                    MiBase.Execute("Insert Into SALIDAS (COD_SALIDA,DES_SALIDA) Values ('" & 4 & "', 'OBSEQUIO')")
                    MiBase.Execute("Insert Into SALIDAS (COD_SALIDA,DES_SALIDA) Values ('" & 5 & "', 'ORDENES ESPECIALES')")
                    MiBase.Execute("Insert Into SALIDAS (COD_SALIDA,DES_SALIDA) Values ('" & 6 & "', 'DEPOSITOS EN ALMACEN')")
                    MiBase.Execute("Insert Into SALIDAS (COD_SALIDA,DES_SALIDA) Values ('" & 7 & "', 'ROTURAS DE CRISTALES')")
                    MiBase.Execute("Insert Into SALIDAS (COD_SALIDA,DES_SALIDA) Values ('" & 8 & "', 'SERVICIOS ESPECIALES')")
                    MiBase.Execute("Insert Into SALIDAS (COD_SALIDA,DES_SALIDA) Values ('" & 99 & "', 'ENVIO ENTRE SUCURSAL')")
                End If
                .Close()
            End With
            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla salidas

            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla sicaure
            With Rs ' con recordset de conexion rs
                .Open("SELECT *FROM SICAURE", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)  ' abre la tabla Sicaure
                If .EOF Then
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('S01', 'ORDEN CON DATOS ERRADOS/MAL LLENADA', '01')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('S02', 'INFORMACION ERRADA AL CLIENTE', '01')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('S03', 'MAL MANEJO DE LA MERCANCIA', '01')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('S04', 'ACEPTACION MONTURA DEL CLIENTE EN MAL ESTADO', '01')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('S05', 'ERROR EN FORMULA.(OPTOMETRISTA/CONTACTOLOGO)', '01')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('S06', 'ALTURA O DISTANCIA MAL TOMADA(VENDEDOR)', '01')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('S07', 'MATERIAL NO ADECUADO A LA MONTURA', '01')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('O01', '(CODO)/MATERIAL ENTREGADO DIFERENTE AL INDICADO EN LA O/T', '02')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('O02', 'INTERPRETACION ERRADA DE INFORMACION DE LA ORDEN', '02')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('L12', 'LABORATORIO (CODO)/FORMULA MAL TALLADA', '03')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('L13', 'LABORATORIO (CODO)/FORMULA MAL MONTADA', '03')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('L14', 'LABORATORIO (CODO)/MATERIAL EN MAL ESTADO.(ROTO,RAYADO,ETC)', '03')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('T01', 'MERCANCIA EXTRAVIADA', '04')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('T02', 'MERCANCIA DAÑADA', '04')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('E01', 'ERROR EN FORMULA MEDICA', '05')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('E02', 'MATERIAL DEFECTUOSO DE FABRICA', '05')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('L21', 'LABORATORIO SUCURSAL/ERROR EN COLORACION', '03')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('L22', 'LABORATORIO SUCURSAL/FORMULA MAL TALLADA', '03')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('L23', 'LABORATORIO SUCURSAL/FORMULA MAL MONTADA', '03')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('L24', 'LABORATORIO SUCURSAL/MATERIAL EN MAL ESTADO(ROTO,RAYADO,ETC', '03')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('O03', 'ALMACEN LENTES DE CONTACTO/MATERIAL ENTREGADI DIFERENTE AL..', '02')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('L30', 'LABORATORIO (MULTILENTES)/ERROR DE FORMULA', '03')")
                    MiBase.Execute("Insert Into SICAURE (COD_CAUSA,DES_CAUSA,COD_ORIGEN) Values ('L31', 'LABORATORIO (MULTILENTES)/MATERIAL EN MAL ESTADO(ROTO,RAYADO', '03')")
                End If
                .Close()
            End With
            ' end esta rutina genero la escritura en disco fisico
            ' en la tabla sicaure

            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla simotivo
            With Rs ' con recordset de conexion rs
                .Open("SELECT *FROM SIMOTIVO", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
                If .EOF Then
                    MiBase.Execute("Insert Into SIMOTIVO (COD_MOTIVO,DES_MOTIVO,STATUS) Values ('01', 'CLIENTE CAMBIO DECISION/CANCELO DIFERENCIA', 'A')")
                    MiBase.Execute("Insert Into SIMOTIVO (COD_MOTIVO,DES_MOTIVO,STATUS) Values ('02', 'CLIENTE CAMBIO DECISION/GERENTE NO CONSIDERO COBRO AL CLIEN.', 'A')")
                    MiBase.Execute("Insert Into SIMOTIVO (COD_MOTIVO,DES_MOTIVO,STATUS) Values ('03', 'TRABAJO REPETIDO/LENTES DE CONTACTO', 'A')")
                    MiBase.Execute("Insert Into SIMOTIVO (COD_MOTIVO,DES_MOTIVO,STATUS) Values ('04', 'RETRASO EN LA ENTREGA DEL TRABAJO', 'A')")
                    MiBase.Execute("Insert Into SIMOTIVO (COD_MOTIVO,DES_MOTIVO,STATUS) Values ('05', 'REINTEGRO DE DINERO', 'A')")
                    MiBase.Execute("Insert Into SIMOTIVO (COD_MOTIVO,DES_MOTIVO,STATUS) Values ('06', 'ORDEN DE TRABAJO CON MAS DE TRES REPETICIONES', 'A')")
                    MiBase.Execute("Insert Into SIMOTIVO (COD_MOTIVO,DES_MOTIVO,STATUS) Values ('07', 'DEVOLUCION POR GARANTIA', 'D')")
                    MiBase.Execute("Insert Into SIMOTIVO (COD_MOTIVO,DES_MOTIVO,STATUS) Values ('08', 'ERROR EN PROCEDIMIENTO', 'D')")
                    MiBase.Execute("Insert Into SIMOTIVO (COD_MOTIVO,DES_MOTIVO,STATUS) Values ('09', 'TRABAJO REPETIDO/LENTES CONVENCIONALES', 'A')")
                    MiBase.Execute("Insert Into SIMOTIVO (COD_MOTIVO,DES_MOTIVO,STATUS) Values ('10', 'ANULA DOCUMENTO', 'A')")
                    MiBase.Execute("Insert Into SIMOTIVO (COD_MOTIVO,DES_MOTIVO,STATUS) Values ('11', 'ANULA ULTIMO PAGO', 'A')")
                End If
                .Close()
            End With
            ' end esta rutina genero la escritura en disco fisico
            ' en la tabla simotivo

            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla sumon
            With Rs ' con recordset de conexion rs
                .Open("SELECT *FROM SUMON", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)  ' abre la tabla sumon
                If .EOF Then
                    ' MONEDA_PREDO 'x' marks USD, and MONEDA_LOCAL 'x' marks VEB. The other rows
                    ' leave these columns NULL.
                    MiBase.Execute("Insert Into SUMON (TIP_MONEDA,CAM_MONEDA,CODIGO,MONEDA_LOCAL,SIMBOLO,MONEDA_PREDO) Values ('DOLAR', NULL, 'USD', NULL, '$', 'x')")
                    MiBase.Execute("Insert Into SUMON (TIP_MONEDA,CAM_MONEDA,CODIGO,MONEDA_LOCAL,SIMBOLO,MONEDA_PREDO) Values ('EUROS', NULL, 'EUD', NULL, '€', NULL)")
                    MiBase.Execute("Insert Into SUMON (TIP_MONEDA,CAM_MONEDA,CODIGO,MONEDA_LOCAL,SIMBOLO,MONEDA_PREDO) Values ('BOLIVAR', NULL, 'VEB', 'x', 'Bs.', NULL)")

                End If
                .Close()
            End With
            ' end esta rutina genero la escritura en disco fisico
            ' en la tabla sumon
            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla tabcausa
            With Rs ' con recordset de conexion rs
                .Open("SELECT *FROM TABCAUSA", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)  ' abre la tabla Tabcausa
                If .EOF Then
                    MiBase.Execute("Insert Into TABCAUSA (COD_CAUSA,DES_CAUSA) Values ('01', 'MERCANCIA BAJA ROTACION.')")
                    MiBase.Execute("Insert Into TABCAUSA (COD_CAUSA,DES_CAUSA) Values ('02', 'MERCANCIA REQUERIDA POR CASA MATRIZ.')")
                    MiBase.Execute("Insert Into TABCAUSA (COD_CAUSA,DES_CAUSA) Values ('03', 'MERCANCIA DAÑADA REPARABLE.')")
                    MiBase.Execute("Insert Into TABCAUSA (COD_CAUSA,DES_CAUSA) Values ('04', 'MERCANCIA DAÑADA NO RECUPERABLE.')")
                    MiBase.Execute("Insert Into TABCAUSA (COD_CAUSA,DES_CAUSA) Values ('05', 'OTROS MOTIVOS.')")
                End If
                .Close()
            End With
            ' end esta rutina genero la escritura en disco fisico
            ' en la tabla tabcausa

            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla tasacam
            With Rs ' con recordset de conexion rs
                .Open("SELECT *FROM TASACAM", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)  ' abre la tabla tasacam
                If .EOF Then
                    ' The exchange rate is seeded with MULTIPLICA 0 and DIVISOR 1, so any
                    ' conversion through it yields 0 until the rate is edited.
                    MiBase.Execute("Insert Into TASACAM (MONEDA_DE,FEC_CAMBIO,MULTIPLICA,MONEDA_A,DIVISOR,COD_EMP) Values ('USD', '" & Today & "', '" & 0 & "', 'VEB', '" & 1 & "', '00001')")
                End If
                .Close()
            End With
            ' en esta rutina genero la escritura en disco fisico
            ' en la tabla tipopro
            With Rs ' con recordset de conexion rs
                .Open("SELECT *FROM TIPOPRO", MiBase, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)  ' abre la tabla tipopro
                If .EOF Then
                    MiBase.Execute("Insert Into TIPOPRO (TIPO_PRO,DESCRIPCIO,STATUS,STA_VTA,PORC_DESC,STA_INV,ST) Values ('" & 1 & "', 'LENTES DE SOL', 'I', '" & 1 & "', '" & 0 & "', '" & 12 & "', 'A')")
                    MiBase.Execute("Insert Into TIPOPRO (TIPO_PRO,DESCRIPCIO,STATUS,STA_VTA,PORC_DESC,STA_INV,ST) Values ('" & 2 & "', 'MONTURAS', 'I', '" & 1 & "', '" & 0 & "', '" & 12 & "', 'A')")
                    MiBase.Execute("Insert Into TIPOPRO (TIPO_PRO,DESCRIPCIO,STATUS,STA_VTA,PORC_DESC,STA_INV,ST) Values ('" & 3 & "', 'CRISTALES BRUTO', 'I', '" & 1 & "', '" & 0 & "', '" & 12 & "', 'A')")
                    MiBase.Execute("Insert Into TIPOPRO (TIPO_PRO,DESCRIPCIO,STATUS,STA_VTA,PORC_DESC,STA_INV,ST) Values ('" & 4 & "', 'LENTES DE CONTACTO', 'I', '" & 1 & "', '" & 0 & "', '" & 12 & "', 'A')")
                    MiBase.Execute("Insert Into TIPOPRO (TIPO_PRO,DESCRIPCIO,STATUS,STA_VTA,PORC_DESC,STA_INV,ST) Values ('" & 5 & "', 'LIQUIDOS', 'I', '" & 1 & "', '" & 0 & "', '" & 12 & "', 'A')")
                    MiBase.Execute("Insert Into TIPOPRO (TIPO_PRO,DESCRIPCIO,STATUS,STA_VTA,PORC_DESC,STA_INV,ST) Values ('" & 6 & "', 'MISCELANEOS', 'I', '" & 1 & "', '" & 0 & "', '" & 12 & "', 'A')")
                    MiBase.Execute("Insert Into TIPOPRO (TIPO_PRO,DESCRIPCIO,STATUS,STA_VTA,PORC_DESC,STA_INV,ST) Values ('" & 8 & "', 'CARGOS', 'S', '" & 2 & "', '" & 0 & "', '" & 12 & "', 'A')")
                    MiBase.Execute("Insert Into TIPOPRO (TIPO_PRO,DESCRIPCIO,STATUS,STA_VTA,PORC_DESC,STA_INV,ST) Values ('" & 9 & "', 'SERVICIOS ESPECIALES', 'S', '" & 2 & "', '" & 0 & "', '" & 12 & "', 'A')")
                End If
                .Close()
            End With
            Return True
        Catch erro As Exception
            ' One handler covers all catalogue inserts. After a failure the tables seeded earlier
            ' keep their rows, False stops the registration, and the remaining ones stay empty
            ' until a later click finds them empty.
            Label8.Visible = False
            Application.DoEvents()
            MessageBox.Show(erro.Message)
            Return False
        End Try

        ' end esta rutina genero la escritura en disco fisico
        ' en la tabla tipopro
        ' end esta rutina genero la escritura en disco fisico
        ' en la tabla tasacam

    End Function

    Private Sub DSNCrFile()
        Dim s As Object
        ' Any earlier file is removed, so the DSN always reflects the current User, Password,
        ' Database and Instance.
        If File.Exists(My.Application.Info.DirectoryPath & "\CrFile.dsn") Then
            My.Computer.FileSystem.DeleteFile(My.Application.Info.DirectoryPath & "\CrFile.dsn")
        End If

        ' FileSystemObject is late-bound through COM, so the With members below are resolved only
        ' at run time.
        s = CreateObject("Scripting.FileSystemObject")

        With s.CreateTextFile(My.Application.Info.DirectoryPath & "\CrFile.dsn", True)
            .WriteLine("[ODBC]")
            .WriteLine("DRIVER=SQL Server")
            .WriteLine("UID=" & User)
            .WriteLine("PWd=" & Password)
            .WriteLine("Network=TCP")
            .WriteLine("LANGUAGE=Español")
            .WriteLine("DATABASE=" & Database)
            .WriteLine("WSID=" & My.Computer.Name)
            .WriteLine("APP=" & "Sistema operativo Microsoft® Windows®")
            ' The DSN points at the named instance on this computer, while Registro connects to
            ' Server.
            .WriteLine("SERVER=" & My.Computer.Name & "\" & Instance)
            .Close()
        End With
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' ValidateChildren raises the Validated handlers below, so empty required fields get their
        ' error icons. The two phone fields are the only ones left optional.
        If ValidateChildren = True And TextBox1.Text <> "" And TextBox2.Text <> "" And TextBox3.Text <> "" And TextBox4.Text <> "" And TextBox5.Text <> "" And TextBox8.Text <> "" Then
            ' TextBox1 is enabled only when Consulta found CONTROL empty at load. When the company
            ' was already configured, the database steps are skipped and only the DSN is
            ' rewritten.
            If TextBox1.Enabled = True Then
                ' The label is shown and painted before the long, blocking database work starts.
                Label8.Visible = True
                Application.DoEvents()
                ' The order matters. Registro opens Cn and creates the licence tables that
                ' Licencia reads and fills, and Actualiza then seeds the shop database through
                ' MiBase.
                Registro()
                Licencia()
                If Not Actualiza() Then Exit Sub
                MsgBox("Base de datos configurada de forma satisfactoria")
                ' The code box is hidden and its value shown in lblCodSuc, which sits at almost
                ' the same spot, so the code can no longer be edited after a successful
                ' registration.
                TextBox1.Visible = False
                lblCodSuc.Text = TextBox1.Text
                TextBox2.Enabled = False
            End If
            ' This runs on every valid click, first-time or not, before the next screen opens.
            DSNCrFile()
            Form3.Show()
            Me.Hide()
        Else
            MessageBox.Show("Falta ingresar algunos datos")
        End If
    End Sub
    ''' <summary>
    ''' End stops the whole process. Form2 is only hidden when Form3 opens, so closing it on the way
    ''' ends the application with it.
    ''' </summary>
    Private Sub Form2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        End

    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label8.Visible = False

        ' MiBase uses a client-side cursor. Rs and Rc are shared by every query on this form, so
        ' each Open must be matched by a Close before the recordset is reused.
        MiBase = New ADODB.Connection  ' define la variable que contiene la conexión
        Rs = New ADODB.Recordset   ' define la variable conjunto de registros para campos
        Rc = New ADODB.Recordset   ' define la variable conjunto de registros para campos

        With MiBase
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' This uses Windows integrated security against the named instance on this computer.
            ' No Try surrounds the Open, so a failure surfaces as an error during form load.
            .ConnectionString = "Provider=SQLOLEDB.1;Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=" & Database & ";Data Source=" & My.Computer.Name & "\" & Instance
            .ConnectionTimeout = 30
            .Open()
        End With

        ' The existing CONTROL values fill the form and lock the fields, which also decides
        ' whether Button1 reruns setup.
        Consulta()
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' MaxLength on the designer limits length, and only emptiness is checked here. Clearing
        ' the error with "" removes the icon.
        If DirectCast(sender, TextBox).Text.Length > 0 Then
            Erroricono.SetError(sender, "")
        Else
            Erroricono.SetError(sender, "Ingrese código de empresa de 3 caracteres, este datos es obligatorio")
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If DirectCast(sender, TextBox).Text.Length > 0 Then
            Erroricono.SetError(sender, "")
        Else
            Erroricono.SetError(sender, "Ingrese número de empresa de 3 dígitos, este datos es obligatorio")
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If DirectCast(sender, TextBox).Text.Length > 0 Then
            Erroricono.SetError(sender, "")
        Else
            Erroricono.SetError(sender, "Ingrese nombre de empresa, este datos es obligatorio")
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If DirectCast(sender, TextBox).Text.Length > 0 Then
            Erroricono.SetError(sender, "")
        Else
            Erroricono.SetError(sender, "Ingrese identificación de empresa, este datos es obligatorio")
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        If DirectCast(sender, TextBox).Text.Length > 0 Then
            Erroricono.SetError(sender, "")
        Else
            Erroricono.SetError(sender, "Ingrese dirección de empresa, este datos es obligatorio")
        End If
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        If DirectCast(sender, TextBox).Text.Length > 0 Then
            Erroricono.SetError(sender, "")
        Else
            Erroricono.SetError(sender, "Ingrese ciudad, este datos es obligatorio")
        End If
    End Sub

    ' duplica las comillas simples para usar el texto dentro de un literal SQL
    Private Function SqlTexto(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function
End Class
