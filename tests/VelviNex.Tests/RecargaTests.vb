Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

' Drives the program's forms as a seller would, against the stand-in recharge server, which these
' tests start at the address of src/App.config.
Public Class RecargaTests

    ''' <summary>
    ''' The shared initializer runs once for the class, so every test talks to the same server and
    ''' the same in-memory accounts, and sales from earlier tests stay visible to later ones.
    ''' </summary>
    Shared ReadOnly Iniciado As Boolean = IniciarServidor()

    Shared Function IniciarServidor() As Boolean
        ' CodeBase is a file URI, and LocalPath turns it into a path, so cuentas.xml is read from
        ' the folder that holds the test assembly.
        Dim carpeta = Path.GetDirectoryName(New Uri(GetType(RecargaTests).Assembly.CodeBase).LocalPath)
        RecargaServer.Servidor.Iniciar("http://localhost:8731/", Path.Combine(carpeta, "cuentas.xml"))
        Return True
    End Function

    ' The steps run on a new STA thread, which has its own default instances of the forms.
    Shared Sub EnUi(pasos As Action)
        ' Reading Iniciado forces the shared initializer to run, so the server is listening before
        ' any form on the new thread calls it.
        Assert.True(Iniciado)
        ' An exception thrown inside the steps is caught on the UI thread and rethrown on the test
        ' thread with its original stack, so xUnit reports it as the test's failure.
        Dim fallo As ExceptionDispatchInfo = Nothing
        Dim hilo As New Thread(Sub()
                                   Try
                                       pasos()
                                   Catch ex As Exception
                                       fallo = ExceptionDispatchInfo.Capture(ex)
                                   End Try
                                   ' Open forms are closed even after a failure; the list is
                                   ' copied first because each Close changes
                                   ' Application.OpenForms.
                                   For Each f In Application.OpenForms.Cast(Of Form).ToList()
                                       f.Close()
                                   Next
                               End Sub)
        ' Windows Forms controls and modal dialogs need a single-threaded apartment.
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.Start()
        hilo.Join()
        If fallo IsNot Nothing Then fallo.Throw()
    End Sub

    ' Runs the action, answering each message box in turn and closing the ticket viewer; returns
    ' what each of them showed.
    Shared Function Dialogos(accion As Action, ParamArray respuestas() As DialogResult) As List(Of String)
        ' atendidos makes sure each dialog is recorded and answered only once, because an answered
        ' form can still be in OpenForms on the next tick; cola hands out the answers in the order
        ' the dialogs appear.
        Dim vistos As New List(Of String), atendidos As New HashSet(Of Form), cola As New Queue(Of DialogResult)(respuestas)
        ' A Windows.Forms.Timer ticks on this thread's message loop, so it can only run while
        ' accion is blocked inside a modal MessageBox or dialog that is pumping messages.
        Dim reloj As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler reloj.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso Not atendidos.Contains(x)).ToList()
                                       If TypeOf f Is form_VistaTicket Then
                                           ' In the AxAcroPDF class shown, LoadFile copies the
                                           ' path it is given into Text, so this records "Ticket "
                                           ' plus the full path that the viewer loaded.
                                           vistos.Add("Ticket " & f.Controls(0).Text)
                                           f.Close()
                                       ElseIf f.GetType().Name = "MessageBoxForm" Then
                                           vistos.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                           ' Setting DialogResult on a modal form closes it with
                                           ' that result; once the queue is empty, every further
                                           ' box is answered Cancel.
                                           f.DialogResult = If(cola.Count > 0, cola.Dequeue(), DialogResult.Cancel)
                                       Else
                                           ' Any other form, such as form_Recarga, is not marked
                                           ' as handled and is checked again on the next tick.
                                           Continue For
                                       End If
                                       atendidos.Add(f)
                                   Next
                               End Sub
        reloj.Start()
        ' accion returns only after every modal dialog it opened has been closed, so the list is
        ' complete once the timer stops.
        accion()
        reloj.Stop()
        Return vistos
    End Function

    Shared Function Recarga() As form_Recarga
        ' My.Forms gives a separate default instance on each thread, so this is the same form that
        ' form_Recarga means inside the steps.
        Return Global.VelviNex.My.MyProject.Forms.form_Recarga
    End Function

    Shared Function Cuenta(usuario As String) As XElement
        ' This reads the server's live in-memory state; First throws if no account has that user
        ' name.
        Return RecargaServer.Servidor.Cuentas.Elements("Cuenta").First(Function(c) c.Attribute("Usuario").Value = usuario)
    End Function

    Shared Function Saldo(usuario As String) As Decimal
        ' The server stores each balance as invariant-culture text such as "100.00".
        Return Decimal.Parse(Cuenta(usuario).Attribute("Saldo").Value, Globalization.CultureInfo.InvariantCulture)
    End Function

    Shared ultimo As Long = DateTime.Now.Ticks \ 10000

    Shared Function NumeroNuevo() As String
        ultimo += 1
        ' ultimo mod 10^8 is padded to eight digits, so a value ending in 00012345 gives
        ' "5500012345"; the result always has the ten digits the server requires and never repeats
        ' within a run.
        Return "55" & (ultimo Mod 100000000).ToString("00000000")
    End Function

    Shared Sub Entrar(usuario As String, passwd As String)
        ' The form is shown before the balance is requested, in the same order as form_Login's
        ' button.
        Recarga().Show()
        form_Recarga._obtenerSaldo(usuario, passwd)
    End Sub

    ' A sale made outside the screen, as another till of the same account would; returns its folio.
    Shared Function VenderAparte(telefono As String, carrier As String, monto As Integer) As String
        ' The request is built by plain concatenation, so the phone number and carrier must not
        ' contain XML special characters; the client takes its endpoint from the program's
        ' configuration.
        Dim respuesta = New WebService.ApplicationServicesPortTypeClient().RecargaEWSandroid("<Recarga><Usuario>vendedor</Usuario><Passwd>1234</Passwd><Telefono>" & telefono & "</Telefono><Carrier>" & carrier & "</Carrier><Monto>" & monto & "</Monto></Recarga>")
        ' Single throws unless exactly one Folio is returned, so an error reply from the server
        ' fails the test here.
        Return XElement.Parse(respuesta).Descendants("Folio").Single().Value
    End Function

    Shared Sub Elegir(compania As Integer, monto As Integer, telefono As String, confirmacion As String)
        Dim f = Recarga()
        ' Both indices are positions in the combo boxes; for example, compania 2 with monto 3
        ' sells Iusacell for 50 in RecargaVendeYBajaElSaldo.
        f.cbxRecCompania.SelectedIndex = compania
        f.cbxRecMonto.SelectedIndex = monto
        f.txbRecTelefono.Text = telefono
        f.txbRecConfirmacion.Text = confirmacion
    End Sub

    Shared Function TextoTicket() As String
        ' pdftotext must be on the PATH; with "-" it writes the text to standard output, and the
        ' relative path is resolved against the same working directory that form_VistaTicket uses.
        Dim p = Process.Start(New ProcessStartInfo("pdftotext", "tmp/ticket.pdf -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' The output is read before WaitForExit so that a full pipe buffer cannot block the
        ' process.
        Dim texto = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return texto
    End Function

    <Fact>
    Sub IniciarSesionMuestraElSaldoYUnaClaveErroneaLoDejaEnBlanco()
        EnUi(Sub()
                 Dim login = Global.VelviNex.My.MyProject.Forms.form_Login
                 login.Show()
                 login.txbUsuario.Text = "vendedor"
                 login.txbContrasena.Text = "mala"
                 login.btnEntrar.PerformClick()
                 ' The login form closes and form_Recarga opens even when the password is
                 ' rejected; only the balance stays blank.
                 Assert.True(login.IsDisposed)
                 Assert.True(Recarga().Visible)
                 Assert.Equal("", Recarga().txbSaldo.Text)

                 ' After the old login form is disposed, the default-instance property returns a
                 ' new one.
                 login = Global.VelviNex.My.MyProject.Forms.form_Login
                 login.Show()
                 login.txbUsuario.Text = "vendedor"
                 login.txbContrasena.Text = "1234"
                 login.btnEntrar.PerformClick()
                 Assert.Equal(Saldo("vendedor"), Decimal.Parse(Recarga().txbSaldo.Text, Globalization.CultureInfo.InvariantCulture))

                 ' "&" and "<" in a password reach the service as written.
                 RecargaServer.Servidor.Cuentas.Add(<Cuenta Usuario="caja" Passwd="a&amp;b&lt;c" Saldo="100.00"/>)
                 Entrar("caja", "a&b<c")
                 Assert.Equal("100.00", Recarga().txbSaldo.Text)
             End Sub)
    End Sub

    <Fact>
    Sub ActualizarSaldoMuestraElSaldoDelServidor()
        EnUi(Sub()
                 Entrar("vendedor", "1234")
                 Dim antes = Recarga().txbSaldo.Text
                 VenderAparte(NumeroNuevo(), "Telcel", 10)
                 Recarga().btnActualizarSaldo.PerformClick()
                 ' A sale made from another till changes the balance on the server, and the screen
                 ' only shows the new balance after the update button is pressed.
                 Assert.NotEqual(antes, Recarga().txbSaldo.Text)
                 Assert.Equal(Saldo("vendedor").ToString("0.00", Globalization.CultureInfo.InvariantCulture), Recarga().txbSaldo.Text)
             End Sub)
    End Sub

    <Fact>
    Sub RecargaVendeYBajaElSaldo()
        EnUi(Sub()
                 Entrar("vendedor", "1234")
                 Dim telefono = NumeroNuevo()
                 Elegir(2, 3, telefono, telefono)
                 Recarga().txbRecConfirmacion.Select(12, 0) ' where typing the number leaves the caret
                 Dim antes = Saldo("vendedor")
                 ' The one answer, No, is given to the success box; declining the print means no
                 ' ticket viewer opens, so exactly one dialog is seen.
                 Dim vistos = Dialogos(Sub() Recarga().btnRecRecargar.PerformClick(), DialogResult.No)
                 Assert.Single(vistos)
                 Assert.Contains("¡Recarga Exitosa!", vistos(0))
                 Assert.Contains("Iusacell", vistos(0))
                 ' Row 3 is the 50 sale, and the server deducts exactly that amount.
                 Assert.Equal(antes - 50, Saldo("vendedor"))
                 Assert.Equal(Saldo("vendedor").ToString("0.00", Globalization.CultureInfo.InvariantCulture), Recarga().txbSaldo.Text)
                 Dim venta = Cuenta("vendedor").Elements("Venta").Last()
                 Assert.Equal({telefono, "Iusacell", "50"}, {venta.Attribute("Telefono").Value, venta.Attribute("Carrier").Value, venta.Attribute("Monto").Value})
                 ' After a sale the form clears the phone number, puts focus back on it and moves
                 ' the confirmation caret to 0.
                 Assert.Equal("", Recarga().txbRecTelefono.Text)
                 Assert.Same(Recarga().txbRecTelefono, Recarga().ActiveControl)
                 Assert.Equal(0, Recarga().txbRecConfirmacion.SelectionStart)
             End Sub)
    End Sub

    <Fact>
    Sub PaqueteEnviaElCodigoDeSuFilaEImprimeElTicket()
        EnUi(Sub()
                 Entrar("vendedor", "1234")
                 Dim telefono = NumeroNuevo()
                 ' Rows 2 and 6 of Telcel Datos both cost 59; row 6 is the package 59008.
                 Elegir(7, 6, telefono, telefono)
                 ' Answering Yes to the success box opens the ticket viewer, which Dialogos
                 ' records as the second entry.
                 Dim vistos = Dialogos(Sub() Recarga().btnRecRecargar.PerformClick(), DialogResult.Yes)
                 Dim venta = Cuenta("vendedor").Elements("Venta").Last()
                 Assert.Equal({telefono, "Telcel", "59", "59008"}, {venta.Attribute("Telefono").Value, venta.Attribute("Carrier").Value, venta.Attribute("Monto").Value, venta.Attribute("Codigo").Value})
                 Assert.Equal("Ticket " & Path.GetFullPath("tmp/ticket.pdf"), vistos(1))
                 Dim ticket = TextoTicket()
                 ' The "EXITO" line is printed on a sale's ticket but not on a reprint, as
                 ' ReimprimirTomaLaVentaDeSuFila checks.
                 For Each parte In {"Recarga Telcel", "Monto: $59", telefono, venta.Attribute("Folio").Value, "BlackBerry 100MB", "EXITO"}
                     Assert.Contains(parte, ticket)
                 Next
             End Sub)
    End Sub

    <Fact>
    Sub RecargarSoloSeHabilitaConDosNumerosCompletosEIguales()
        EnUi(Sub()
                 Entrar("vendedor", "1234")
                 ' A nine-digit confirmation keeps the button disabled, as does a full number that
                 ' differs in its last digit; only two equal ten-digit numbers enable it.
                 Elegir(0, 0, "5512345678", "551234567")
                 Assert.False(Recarga().btnRecRecargar.Enabled)
                 Recarga().txbRecConfirmacion.Text = "5512345679"
                 Assert.False(Recarga().btnRecRecargar.Enabled)
                 Recarga().txbRecConfirmacion.Text = "5512345678"
                 Assert.True(Recarga().btnRecRecargar.Enabled)
             End Sub)
    End Sub

    <Fact>
    Sub SaldoInsuficienteMuestraElErrorDelServidor()
        EnUi(Sub()
                 Entrar("tienda", "abcd")
                 Elegir(6, 1, "5512345678", "5512345678")
                 Dim vistos = Dialogos(Sub() Recarga().btnRecRecargar.PerformClick(), DialogResult.OK)
                 Assert.Equal({"Saldo insuficiente"}, vistos)
                 ' The account's balance of 15 is less than the chosen amount, so the server
                 ' refuses the sale and the balance stays unchanged.
                 Assert.Equal(15D, Saldo("tienda"))
             End Sub)
    End Sub

    <Fact>
    Sub VentasSeFiltranPorFechaHoraYNumero()
        EnUi(Sub()
                 Entrar("vendedor", "1234")
                 Dim numeros = {NumeroNuevo(), NumeroNuevo()}
                 For Each numero In numeros
                     VenderAparte(numero, "Movistar", 20)
                 Next
                 Dim f = Recarga()
                 f.tbcRecarga.SelectedTab = f.tabVentas
                 Dim Consultar = Function() Dialogos(Sub() f.btnVenListar.PerformClick(), DialogResult.OK)
                 Dim Telefonos = Function() f.dgvVenRecargas.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToList()

                 ' When rows are found, no message box appears; with no hour or number set, the
                 ' listing for today must show every sale the account holds.
                 Assert.Empty(Consultar())
                 Assert.Equal(Cuenta("vendedor").Elements("Venta").Count(), f.dgvVenRecargas.Rows.Count)
                 Assert.Equal(6, f.dgvVenRecargas.Columns.Count)
                 Assert.Contains(numeros(0), Telefonos())

                 f.txbVenDN.Text = numeros(1)
                 Consultar()
                 Assert.Equal({numeros(1)}, Telefonos())
                 ' The grid's columns follow the server's order: column 1 is the phone, 2 the
                 ' amount and 3 the carrier.
                 Assert.Equal({"Movistar", "20"}, {CStr(f.dgvVenRecargas.Rows(0).Cells(3).Value), CStr(f.dgvVenRecargas.Rows(0).Cells(2).Value)})

                 f.dtpVenHora.Checked = True
                 ' The server keeps only sales whose time of day is at or after the hour, so two
                 ' minutes ahead excludes the sales just made and two minutes back includes them.
                 f.dtpVenHora.Value = DateTime.Now.AddMinutes(2)
                 Assert.Equal({"No hay datos para mostrar con los filtros ingresados"}, Consultar())
                 f.dtpVenHora.Value = DateTime.Now.AddMinutes(-2)
                 Consultar()
                 Assert.Equal({numeros(1)}, Telefonos())

                 f.dtpVenHora.Checked = False
                 f.txbVenDN.Text = ""
                 ' A date with no sales on it gives the no-data message.
                 f.dtpVenFecha.Value = New Date(2016, 1, 1)
                 Assert.Equal({"No hay datos para mostrar con los filtros ingresados"}, Consultar())
             End Sub)
    End Sub

    <Fact>
    Sub ReimprimirTomaLaVentaDeSuFila()
        EnUi(Sub()
                 Entrar("vendedor", "1234")
                 Dim numero = NumeroNuevo()
                 Dim folio = VenderAparte(numero, "Unefon", 30)
                 Dim f = Recarga()
                 f.tbcRecarga.SelectedTab = f.tabVentas
                 f.txbVenDN.Text = numero
                 f.btnVenListar.PerformClick()
                 f.dgvVenRecargas.CurrentCell = f.dgvVenRecargas.Rows(0).Cells(5)
                 ' OnCellContentClick is protected, so it is called through reflection to stand
                 ' for a click on column 5 of row 0.
                 Dim clic = GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance)
                 ' No answers are queued because only the ticket viewer should open.
                 Dim vistos = Dialogos(Sub() clic.Invoke(f.dgvVenRecargas, {New DataGridViewCellEventArgs(5, 0)}))
                 Assert.Equal({"Ticket " & Path.GetFullPath("tmp/ticket.pdf")}, vistos)
                 Dim ticket = TextoTicket()
                 ' The date cell shown in the grid must also appear on the reprinted ticket.
                 For Each parte In {"Recarga Unefon", "Monto: $30", numero, folio, CStr(f.dgvVenRecargas.Rows(0).Cells(0).Value)}
                     Assert.Contains(parte, ticket)
                 Next
                 Assert.DoesNotContain("EXITO", ticket)
             End Sub)
    End Sub

End Class
