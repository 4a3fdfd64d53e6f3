' Sells prepaid phone top-ups and data packages through a web service client, and lists past sales
' with a reprint button on each row. On load an in-memory catalog of carrier, amount, description
' and code rows is built. Choosing a carrier filters that catalog into the amount combo, and
' Recargar checks the two phone boxes before sending either a plain top-up (_recarga) or a package
' (_paquete) as a hand-built XML string. Both read the reply's Folio to decide success, refresh
' the balance through _obtenerSaldo, and offer to print a one-page PDF ticket written by
' _printTicket. The credentials in vgUser and vgPass are used by every request and are set only by
' _obtenerSaldo, so it must succeed before any sale or query carries them.
Imports System.IO
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Drawing.Layout
Imports PdfSharp.Pdf

Public Class form_Recarga

    ''' <summary>
    ''' Catalog of every offer, one row per carrier and amount: Compania is matched against the
    ''' carrier combo, Monto is the value sent as the amount, Descripcion is the text shown in the
    ''' amount combo, and Codigo is the package code.
    ''' </summary>
    Dim dtMontos As New DataTable
    ''' <summary>
    ''' telefonoCompleto means the phone has 10 digits; confirmacionValida means the confirmation
    ''' has 10 digits and equals the phone. Recargar is enabled only while both are true.
    ''' </summary>
    Dim telefonoCompleto, confirmacionValida As Boolean
    ''' <summary>
    ''' Filled only by _obtenerSaldo after a balance reply parses, and then sent with every top-up,
    ''' package and sales query.
    ''' </summary>
    Dim vgUser, vgPass As String
    ''' <summary>
    ''' Holds the current carrier's rows in the same order as the amount combo's items, so a combo
    ''' index also addresses the matching row here.
    ''' </summary>
    Dim dtMontosSeleccionados As DataTable
    ''' <summary>
    ''' The combo's designer font, kept so _ajustaMonto can build 9 or 14 point fonts of the same
    ''' family each time the layout switches.
    ''' </summary>
    Dim cbxFont As Font
    ''' <summary>
    ''' Shared because the Shared _obtenerSaldo shows it as well as the instance methods.
    ''' </summary>
    Shared erConexion As String = "Hubo un error al conectar al servidor, verifique su conexión a internet o contacte a su proveedor de recargas."

#Region "Funciones"

    ' Cargar datos iniciales
    Private Sub form_Recarga_Load(sender As Object, e As EventArgs) Handles Me.Load

        'Inicializar campos de consulta
        dtpVenFecha.Value = DateTime.Now()
        ' An unchecked hour picker means no hour filter: _obtenerRecargas then sends an empty Hora
        ' element.
        dtpVenHora.Checked = False
        dtpVenHora.Format = DateTimePickerFormat.Custom
        dtpVenHora.CustomFormat = "HH:mm"

        'Guardar fuente del combo
        cbxFont = cbxRecMonto.Font

        'Estetica
        dgvVenRecargas.Font = New Font("Lucida Sans Console", 9)
        cbxRecMonto.Font = New Font(cbxFont.Name, 9)

        'Datatable para montos
        dtMontos.Columns.Add("Compania", GetType(String))
        ' Every column is a string, so Monto goes to the service as the same text shown here, for
        ' example "150".
        dtMontos.Columns.Add("Monto", GetType(String))
        dtMontos.Columns.Add("Descripcion", GetType(String))
        dtMontos.Columns.Add("Codigo", GetType(String))

        ' Plain top-up rows pass three values, so Descripcion equals Monto and Codigo stays
        ' DBNull; the combo then shows the bare amount.
        dtMontos.Rows.Add("Alo", "10", "10")
        dtMontos.Rows.Add("Alo", "20", "20")
        dtMontos.Rows.Add("Alo", "30", "30")
        dtMontos.Rows.Add("Alo", "50", "50")
        dtMontos.Rows.Add("Alo", "100", "100")
        dtMontos.Rows.Add("Alo", "150", "150")
        dtMontos.Rows.Add("Alo", "200", "200")
        dtMontos.Rows.Add("Alo", "300", "300")
        dtMontos.Rows.Add("Alo", "500", "500")

        dtMontos.Rows.Add("Cierto", "20", "20")
        dtMontos.Rows.Add("Cierto", "30", "30")
        dtMontos.Rows.Add("Cierto", "50", "50")
        dtMontos.Rows.Add("Cierto", "100", "100")
        dtMontos.Rows.Add("Cierto", "200", "200")
        dtMontos.Rows.Add("Cierto", "300", "300")
        dtMontos.Rows.Add("Cierto", "500", "500")

        dtMontos.Rows.Add("Iusacell/AT&T", "10", "10")
        dtMontos.Rows.Add("Iusacell/AT&T", "20", "20")
        dtMontos.Rows.Add("Iusacell/AT&T", "30", "30")
        dtMontos.Rows.Add("Iusacell/AT&T", "50", "50")
        dtMontos.Rows.Add("Iusacell/AT&T", "100", "100")
        dtMontos.Rows.Add("Iusacell/AT&T", "150", "150")
        dtMontos.Rows.Add("Iusacell/AT&T", "200", "200")
        dtMontos.Rows.Add("Iusacell/AT&T", "300", "300")
        dtMontos.Rows.Add("Iusacell/AT&T", "500", "500")


        dtMontos.Rows.Add("Maztiempo", "10", "10")
        dtMontos.Rows.Add("Maztiempo", "20", "20")
        dtMontos.Rows.Add("Maztiempo", "30", "30")
        dtMontos.Rows.Add("Maztiempo", "50", "50")
        dtMontos.Rows.Add("Maztiempo", "60", "60")
        dtMontos.Rows.Add("Maztiempo", "100", "100")
        dtMontos.Rows.Add("Maztiempo", "120", "120")
        dtMontos.Rows.Add("Maztiempo", "150", "150")
        dtMontos.Rows.Add("Maztiempo", "200", "200")
        dtMontos.Rows.Add("Maztiempo", "300", "300")
        dtMontos.Rows.Add("Maztiempo", "500", "500")

        dtMontos.Rows.Add("Movistar", "10", "10")
        dtMontos.Rows.Add("Movistar", "20", "20")
        dtMontos.Rows.Add("Movistar", "30", "30")
        dtMontos.Rows.Add("Movistar", "50", "50")
        dtMontos.Rows.Add("Movistar", "60", "60")
        dtMontos.Rows.Add("Movistar", "80", "80")
        dtMontos.Rows.Add("Movistar", "100", "100")
        dtMontos.Rows.Add("Movistar", "120", "120")
        dtMontos.Rows.Add("Movistar", "150", "150")
        dtMontos.Rows.Add("Movistar", "200", "200")
        dtMontos.Rows.Add("Movistar", "250", "250")
        dtMontos.Rows.Add("Movistar", "300", "300")
        dtMontos.Rows.Add("Movistar", "500", "500")

        dtMontos.Rows.Add("Nextel", "30", "30")
        dtMontos.Rows.Add("Nextel", "50", "50")
        dtMontos.Rows.Add("Nextel", "100", "100")
        dtMontos.Rows.Add("Nextel", "200", "200")
        dtMontos.Rows.Add("Nextel", "500", "500")


        dtMontos.Rows.Add("Telcel", "10", "10")
        dtMontos.Rows.Add("Telcel", "20", "20")
        dtMontos.Rows.Add("Telcel", "30", "30")
        dtMontos.Rows.Add("Telcel", "50", "50")
        dtMontos.Rows.Add("Telcel", "100", "100")
        dtMontos.Rows.Add("Telcel", "150", "150")
        dtMontos.Rows.Add("Telcel", "200", "200")
        dtMontos.Rows.Add("Telcel", "300", "300")
        dtMontos.Rows.Add("Telcel", "500", "500")

        ' Package rows pass all four values: a price in Monto, a multi-line description for the
        ' combo and the ticket, and a code for the Codigo element.
        dtMontos.Rows.Add("Telcel Datos", "19", "BlackBerry 30MB x $19.00 " & Environment.NewLine & " Vigencia 1 día", "19007")
        dtMontos.Rows.Add("Telcel Datos", "39", "BlackBerry 50MB x $39.00 " & Environment.NewLine & " Vigencia 2 días", "39007")
        dtMontos.Rows.Add("Telcel Datos", "59", "BlackBerry 200MB x $59.00 " & Environment.NewLine & " Vigencia 7 días", "59007")
        dtMontos.Rows.Add("Telcel Datos", "199", "BlackBerry 600MB x $199.00 " & Environment.NewLine & " Vigencia 15 días", "199007")
        dtMontos.Rows.Add("Telcel Datos", "299", "BlackBerry 1GB x $299.00 " & Environment.NewLine & " Vigencia 30 días", "299007")

        ' Monto repeats across packages here (59 appears in two rows), so the amount alone cannot
        ' pick a package; btnRecRecargar_Click finds the code by the combo's position instead.
        dtMontos.Rows.Add("Telcel Datos", "29", "BlackBerry 50MB x $29.00 " & Environment.NewLine & " Vigencia 1 día", "29008")
        dtMontos.Rows.Add("Telcel Datos", "59", "BlackBerry 100MB x $59.00 " & Environment.NewLine & " Vigencia 2 días", "59008")
        dtMontos.Rows.Add("Telcel Datos", "99", "BlackBerry 400MB x $99.00 " & Environment.NewLine & " Vigencia 7 días", "99008")
        dtMontos.Rows.Add("Telcel Datos", "229", "BlackBerry 1GB x $229.00 " & Environment.NewLine & " Vigencia 15 días", "229008")
        dtMontos.Rows.Add("Telcel Datos", "339", "BlackBerry 2GB x $339.00 " & Environment.NewLine & " Vigencia 30 días", "339008")

        dtMontos.Rows.Add("Telcel Datos", "49", "BlackBerry 150MB x $49.00 " & Environment.NewLine & " Vigencia 1 día", "49009")
        dtMontos.Rows.Add("Telcel Datos", "79", "BlackBerry 200MB x $79.00 " & Environment.NewLine & " Vigencia 2 días", "79009")
        dtMontos.Rows.Add("Telcel Datos", "169", "BlackBerry 1GB x $169.00 " & Environment.NewLine & " Vigencia 7 días", "169009")
        dtMontos.Rows.Add("Telcel Datos", "249", "BlackBerry 2GB x $249.00 " & Environment.NewLine & " Vigencia 15 días", "249009")
        dtMontos.Rows.Add("Telcel Datos", "399", "BlackBerry 3GB x $399.00 " & Environment.NewLine & " Vigencia 30 días", "399009")

        dtMontos.Rows.Add("Telcel Datos", "5", "10MB x $05.00 (Sin redes sociales) " & Environment.NewLine & " Vigencia 1 día", "5005")
        dtMontos.Rows.Add("Telcel Datos", "20", "50MB x $20.00 WhatsApp " & Environment.NewLine & " Vigencia 2 días", "20005")
        dtMontos.Rows.Add("Telcel Datos", "50", "200MB x $50.00 Redes Sociales " & Environment.NewLine & " Vigencia 12 días", "50005")
        dtMontos.Rows.Add("Telcel Datos", "100", "400MB x $100.00 Redes Sociales " & Environment.NewLine & " Vigencia 25 días", "100005")
        dtMontos.Rows.Add("Telcel Datos", "150", "700MB x $150.00 Redes Sociales " & Environment.NewLine & " Vigencia 30 días", "150005")
        dtMontos.Rows.Add("Telcel Datos", "200", "1GB x $200.00 Redes Sociales " & Environment.NewLine & " Vigencia 30 días", "200005")
        dtMontos.Rows.Add("Telcel Datos", "300", "2GB x $300.00 Redes Sociales " & Environment.NewLine & " Vigencia 30 días", "300005")
        dtMontos.Rows.Add("Telcel Datos", "500", "4GB x $500.00 Redes Sociales " & Environment.NewLine & " Vigencia 30 días", "500005")

        ' Each Environment.NewLine becomes a separate line in the combo item and on the ticket,
        ' which is why _ajustaMonto widens the drop-down for this carrier.
        dtMontos.Rows.Add("Telcel Datos", "30", "Sin límite 30 " & Environment.NewLine & " 20MB, WhatsApp: 500MB " & Environment.NewLine & " Vigencia 5 días", "30006")
        dtMontos.Rows.Add("Telcel Datos", "50", "Sin límite 50 " & Environment.NewLine & " 50MB, SMS, Llamadas ilimitado, Redes Sociales: 1000MB " & Environment.NewLine & " Vigencia 10 días", "50006")
        dtMontos.Rows.Add("Telcel Datos", "100", "Sin límite 100 " & Environment.NewLine & " 300MB, SMS, Llamadas ilimitado," & Environment.NewLine & " Redes Sociales: 1000MB " & Environment.NewLine & " Vigencia 25 días", "100006")
        dtMontos.Rows.Add("Telcel Datos", "150", "Sin límite 150 " & Environment.NewLine & " 350MB, SMS, Llamadas ilimitado," & Environment.NewLine & " Redes Sociales: 1000MB " & Environment.NewLine & " Vigencia 30 días", "150006")
        dtMontos.Rows.Add("Telcel Datos", "200", "Sin límite 200 " & Environment.NewLine & " 500MB, SMS, Llamadas ilimitado," & Environment.NewLine & " Redes Sociales: 1000MB " & Environment.NewLine & " Vigencia 30 días", "200006")
        dtMontos.Rows.Add("Telcel Datos", "300", "Sin límite 300 " & Environment.NewLine & " 800MB, SMS, Llamadas ilimitado," & Environment.NewLine & " Redes Sociales: 1000MB " & Environment.NewLine & " Vigencia 30 días", "300006")
        dtMontos.Rows.Add("Telcel Datos", "500", "Sin límite 500 " & Environment.NewLine & " 1500MB, SMS, Llamadas ilimitado," & Environment.NewLine & " Redes Sociales: 1000MB " & Environment.NewLine & " Vigencia 30 días", "500006")

        dtMontos.Rows.Add("Unefon", "10", "10")
        dtMontos.Rows.Add("Unefon", "20", "20")
        dtMontos.Rows.Add("Unefon", "30", "30")
        dtMontos.Rows.Add("Unefon", "50", "50")
        dtMontos.Rows.Add("Unefon", "100", "100")
        dtMontos.Rows.Add("Unefon", "150", "150")
        dtMontos.Rows.Add("Unefon", "200", "200")
        dtMontos.Rows.Add("Unefon", "300", "300")
        dtMontos.Rows.Add("Unefon", "500", "500")
        dtMontos.Rows.Add("Unefon", "750", "750")

        dtMontos.Rows.Add("Virgin", "20", "20")
        dtMontos.Rows.Add("Virgin", "30", "30")
        dtMontos.Rows.Add("Virgin", "40", "40")
        dtMontos.Rows.Add("Virgin", "50", "50")
        dtMontos.Rows.Add("Virgin", "100", "100")
        dtMontos.Rows.Add("Virgin", "150", "150")
        dtMontos.Rows.Add("Virgin", "200", "200")
        dtMontos.Rows.Add("Virgin", "300", "300")
        dtMontos.Rows.Add("Virgin", "500", "500")

        'Seleccionar Alo por defecto
        cbxRecCompania.SelectedIndex = 0

    End Sub

    ' Button Recargar
    Private Sub btnRecRecargar_Click(sender As Object, e As EventArgs) Handles btnRecRecargar.Click
        ' carrier is the combo text as shown; realCarrier keeps only what precedes the first "/",
        ' so "A/B" becomes "A" and a name without "/" passes unchanged.
        Dim carrier, realCarrier As String

        ' _validarCampos repeats the length and equality checks at click time, so a phone edited
        ' after the confirmation still cannot be sent.
        If _validarCampos() = True Then
            carrier = cbxRecCompania.Text
            realCarrier = carrier.Split("/"c)(0)

            'Condición para indicar si es recarga normal
            If carrier.Contains("Datos") Then
                Dim codigoPaquete As String = ""
                ' The filter repeats the carrier match over a table that holds only this carrier's
                ' rows, so query keeps combo order and the selected index addresses the chosen
                ' package's row.
                Dim query() As DataRow = dtMontosSeleccionados.Select("Compania = '" & cbxRecCompania.Text & "'")

                If query.Count > 0 Then
                    ' Rows added with three values have DBNull in Codigo; they send an empty code
                    ' instead of failing the string conversion.
                    If DBNull.Value.Equals(query(cbxRecMonto.SelectedIndex)("Codigo")) Then
                        codigoPaquete = ""
                    Else
                        codigoPaquete = CStr(query(cbxRecMonto.SelectedIndex)("Codigo"))
                    End If
                End If

                ' The carrier sent for a package is cut at its first space, so "X Datos" goes out
                ' as "X". The amount comes from SelectedValue (Monto), and the combo text, which
                ' holds the description, is passed on for the ticket.
                _paquete(vgUser, vgPass, txbRecTelefono.Text, realCarrier.Substring(0, realCarrier.IndexOf(" ")), CStr(cbxRecMonto.SelectedValue), codigoPaquete, cbxRecMonto.Text)
            Else
                ' Plain top-ups send the carrier after the "/" cut and the selected Monto, with no
                ' code.
                _recarga(vgUser, vgPass, txbRecTelefono.Text, realCarrier, CStr(cbxRecMonto.SelectedValue))
            End If

            'Limpiar campos
            txbRecTelefono.Clear()
            ' Clearing raises each box's TextChanged, which resets both flags and disables
            ' Recargar until a new number and confirmation are typed.
            txbRecConfirmacion.Clear()
            ' Recargar, now disabled, had the focus; the phone box takes it for the next number.
            ' Both boxes get the caret at their start, as a click on them leaves it, since Clear()
            ' leaves it at the end of the mask, where no digit can be typed.
            txbRecTelefono.Focus()
            txbRecTelefono.Select(0, 0)
            txbRecConfirmacion.Select(0, 0)
        End If

    End Sub

    ' Obtener Saldo
    Public Shared Sub _obtenerSaldo(ByRef user As String, ByRef pass As String)
        'Declaraciones de variables
        Dim saldo As String

        ' The login form is closed before the request is made, so it closes even when the balance
        ' call then fails. Any exception, whether from the network or the XML parse, shows
        ' erConexion and keeps the previous balance and credentials.
        Try

            'Si se encuentra el formulario Login abierto, cerrarlo
            If Application.OpenForms.OfType(Of form_Login).Any Then
                ' Close is called on the form's default instance, the same instance the OpenForms
                ' check matched by type.
                form_Login.Close()
            End If

            'Objeto del WebService
            Dim RecargaWS As New WebService.ApplicationServicesPortTypeClient

            'obtener respuesta y cargar XML
            Dim response As String = RecargaWS.getSaldo("<Recarga><Usuario>" & System.Security.SecurityElement.Escape(user) & "</Usuario><Passwd>" & System.Security.SecurityElement.Escape(pass) & "</Passwd></Recarga>")
            ' Descendants.Elements finds Saldo only as a child of some descendant, so Saldo must
            ' sit at least two levels below the root. The VB Value property returns the first
            ' match's text, or Nothing when there is none.
            Dim vResponse As XElement = XElement.Parse(response)


            'Asignar valores
            saldo = vResponse.Descendants.Elements("Saldo").Value

            'Asignar datos a campos
            form_Recarga.txbSaldo.Clear()
            ' This writes to the default instance of form_Recarga, because the Shared method has
            ' no Me; the balance and credentials land on that instance.
            form_Recarga.txbSaldo.Text = saldo
            ' The credentials are stored only after a reply parses, so a failed login attempt
            ' leaves the older values in place.
            form_Recarga.vgUser = user
            form_Recarga.vgPass = pass

        Catch ex As Exception
            MessageBox.Show(erConexion, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' Validar Campos
    Private Function _validarCampos()
        ' Length alone is checked first, so a short entry gets the "fill the fields" message even
        ' when both boxes hold the same digits.
        If txbRecTelefono.Text.Length < 10 Or txbRecConfirmacion.Text.Length < 10 Then
            MessageBox.Show("Llene bien los campos requeridos", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        ElseIf Not txbRecTelefono.Text = txbRecConfirmacion.Text Then
            MessageBox.Show("El número ingresado no coincide con la confirmación", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function

    ' Obtener Montos
    Private Function _obtenerMontos(ByRef compania As String)

        ' Rebuilds the amount combo for one carrier. It filters the catalog into t, binds t with
        ' Descripcion shown and Monto as the value, then fills dtMontosSeleccionados with the same
        ' rows in the same order. That order is what btnRecRecargar_Click relies on when it
        ' indexes by SelectedIndex.
        cbxRecMonto.DataSource = Nothing

        ' The carrier name is placed inside quotes in the filter and must equal a Compania value
        ' exactly; an unmatched name leaves the combo empty.
        Dim query() As DataRow = dtMontos.Select("Compania = '" & compania & "'")

        ' Clone copies only the schema, so t starts empty and receives just the matched rows.
        Dim t As DataTable = dtMontos.Clone
        For Each row As DataRow In query
            t.ImportRow(row)
        Next

        With cbxRecMonto
            ' Clearing DataSource before assigning the new BindingSource drops the previous
            ' carrier's binding, so the new rows replace the old ones instead of merging with
            ' them.
            .DataSource = Nothing
            .DataSource = New BindingSource(t, Nothing)
            .DisplayMember = "Descripcion"
            .ValueMember = "Monto"
        End With

        ' A second, independent copy of the same rows, so later reads do not go through the
        ' combo's binding.
        dtMontosSeleccionados = t.Clone

        For Each row As DataRow In query
            dtMontosSeleccionados.ImportRow(row)
        Next

        Return t
    End Function

    ' Recarga
    Private Function _recarga(user As String, pass As String, telefono As String, carrier As String, monto As String)

        'Variables
        Dim vResponse As XElement
        ' Sends one plain top-up and reports the outcome. It returns False on a connection error
        ' or a reply without Folio, and True once the server gives a folio, whatever the user
        ' answers about printing.
        Dim folio, response As String
        response = ""

        'XML y WebService Recarga
        Dim RecargaWS As New WebService.ApplicationServicesPortTypeClient
        Try
            ' Only the credentials are escaped; the phone is digits only because of the KeyPress
            ' filter, and the carrier and amount come from the fixed catalog.
            response = RecargaWS.RecargaEWSandroid("<Recarga><Usuario>" & System.Security.SecurityElement.Escape(user) & "</Usuario><Passwd>" & System.Security.SecurityElement.Escape(pass) & "</Passwd><Telefono>" & telefono & "</Telefono><Carrier>" & carrier & "</Carrier><Monto>" & monto & "</Monto></Recarga>")
        Catch ex As Exception
            MessageBox.Show(erConexion, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        'Obtener respuesta
        vResponse = XElement.Parse(response)

        'Obtener valor
        folio = vResponse.Descendants.Elements("Folio").Value

        ' A missing Folio gives Nothing, which both tests treat as empty, so the server's Error
        ' text is shown instead.
        If String.IsNullOrEmpty(folio) Or String.IsNullOrWhiteSpace(folio) Then 'NO ENTRÓ
            Dim error_ As String = vResponse.Descendants.Elements("Error").Value
            MessageBox.Show(error_, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        Else 'SI ENTRÓ

            ' Recargar Saldo
            _obtenerSaldo(vgUser, vgPass)

            'obtener datos
            Dim compania As String = vResponse.Descendants.Elements("Carrier").Value
            ' Carrier, amount, phone and folio are read back from the reply, so the message and
            ' the ticket show what the server confirmed, not what was typed.
            Dim cantidad As String = vResponse.Descendants.Elements("Cantidad").Value
            Dim numero As String = vResponse.Descendants.Elements("Telefono").Value
            Dim numFolio As String = vResponse.Descendants.Elements("Folio").Value
            ' The ticket time is the client clock at the moment the reply is read, in
            ' day/month/year order with a 24-hour clock.
            Dim fecha As String = String.Format("{0:dd/MM/yyyy H:mm:ss}", DateTime.Now)

            ' Impresión de ticket
            Select Case MessageBox.Show("¡Recarga Exitosa! " & Environment.NewLine &
                                        compania & Environment.NewLine & "Monto: $" & cantidad & Environment.NewLine &
                                        "Telefono: " & numero & Environment.NewLine &
                                        "Folio: " & numFolio & Environment.NewLine &
                                        "¿Desea imprimir el comprobante?", "Recarga", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                ' Only Yes prints; every branch returns True because the sale already went
                ' through.
                Case DialogResult.Yes
                    _printTicket(compania, cantidad, numero, numFolio, fecha, "EXITO")
                    Return True
                Case DialogResult.No
                    Return True
            End Select
            Return True
        End If
    End Function

    ' Paquete
    Private Function _paquete(user As String, pass As String, telefono As String, carrier As String, monto As String, codigo As String, paquete As String)

        'Variables
        Dim vResponse As XElement
        ' Follows the same steps as _recarga, except that the request adds a Codigo element and
        ' the package description is passed to the ticket.
        Dim folio, response As String
        response = ""

        'XML y WebService Recarga
        Dim RecargaWS As New WebService.ApplicationServicesPortTypeClient
        Try
            ' codigo is empty when the selected row had no code, and the Codigo element is then
            ' sent empty.
            response = RecargaWS.RecargaEWSandroid("<Recarga><Usuario>" & System.Security.SecurityElement.Escape(user) & "</Usuario><Passwd>" & System.Security.SecurityElement.Escape(pass) & "</Passwd><Telefono>" & telefono & "</Telefono><Carrier>" & carrier & "</Carrier><Monto>" & monto & "</Monto><Codigo>" & codigo & "</Codigo></Recarga>")
        Catch ex As Exception
            MessageBox.Show(erConexion, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        'Obtener respuesta
        vResponse = XElement.Parse(response)

        'Obtener valor
        folio = vResponse.Descendants.Elements("Folio").Value

        If String.IsNullOrEmpty(folio) Or String.IsNullOrWhiteSpace(folio) Then 'NO ENTRÓ
            Dim error_ As String = vResponse.Descendants.Elements("Error").Value
            MessageBox.Show(error_, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        Else 'SI ENTRÓ

            ' Recargar Saldo
            _obtenerSaldo(vgUser, vgPass)

            'obtener datos
            Dim compania As String = vResponse.Descendants.Elements("Carrier").Value
            Dim cantidad As String = vResponse.Descendants.Elements("Cantidad").Value
            Dim numero As String = vResponse.Descendants.Elements("Telefono").Value
            Dim numFolio As String = vResponse.Descendants.Elements("Folio").Value
            Dim fecha As String = String.Format("{0:dd/MM/yyyy H:mm:ss}", DateTime.Now)

            ' Impresión de ticket
            Select Case MessageBox.Show("¡Recarga Exitosa! " & Environment.NewLine &
                                        compania & Environment.NewLine & "Monto: $" & cantidad & Environment.NewLine &
                                        "Telefono: " & numero & Environment.NewLine &
                                        "Folio: " & numFolio & Environment.NewLine &
                                        "¿Desea imprimir el comprobante?", "Recarga", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                Case DialogResult.Yes
                    ' The package description is the only extra argument here; it is printed in
                    ' small type under the authorization line.
                    _printTicket(compania, cantidad, numero, numFolio, fecha, "EXITO", paquete)
                    Return True
                Case DialogResult.No
                    Return True
            End Select
            Return True
        End If
    End Function

    ' Impresión de ticket
    Private Sub _printTicket(compania As String, monto As String, telefono As String, autorizacion As String, tiempo As String, mensaje As String, Optional paquete As String = "")
        ' Draws one Letter page with PDFsharp, saves it as tmp/ticket.pdf, and shows
        ' form_VistaTicket modally. Each call overwrites the same file, so only the most recent
        ' ticket stays on disk.
        Dim doc As New PdfDocument()
        Dim page As PdfPage = doc.AddPage()
        Dim gfx As XGraphics = XGraphics.FromPdfPage(page)

        ' On Linux PDFsharp finds no font by itself; the package's fallback resolver is set once.
        If PdfSharp.Fonts.GlobalFontSettings.FallbackFontResolver Is Nothing Then PdfSharp.Fonts.GlobalFontSettings.FallbackFontResolver = New PdfSharp.Snippets.Font.FailsafeFontResolver()

        ' Four fonts, one per style and size: bold 14 for the status, bold 11 for the header,
        ' regular 14 for the data lines and regular 9 for package text.
        Dim font14b As New XFont("Lucida Sans Console", 14, XFontStyleEx.Bold)
        Dim font11b As New XFont("Lucida Sans Console", 11, XFontStyleEx.Bold)
        Dim font14r As New XFont("Lucida Sans Console", 14, XFontStyleEx.Regular)
        Dim font9r As New XFont("Lucida Sans Console", 9, XFontStyleEx.Regular)
        Dim tf As New XTextFormatter(gfx)
        Dim logo As XImage

        Dim ventana As New form_VistaTicket

        ' The page size is set before any rectangle reads page.Width and page.Height, so the text
        ' areas below use the Letter size.
        page.Size = PageSize.Letter

        Dim logoPng As New MemoryStream()
        My.Resources.logo.Save(logoPng, Imaging.ImageFormat.Png)
        ' Saving leaves the stream position at its end; rewinding to 0 lets XImage read the PNG
        ' from its first byte.
        logoPng.Position = 0
        logo = XImage.FromStream(logoPng)

        ' Each rectangle fixes the top-left corner of one text line, with tops stepping from 50 to
        ' 220 points. Width and height are the whole page, so the text is never cut at the right
        ' edge of its line.
        Dim rect1 As New XRect(5, 50, page.Width, page.Height)
        Dim rect2 As New XRect(35, 80, page.Width, page.Height)
        Dim rect3 As New XRect(45, 100, page.Width, page.Height)
        Dim rect4 As New XRect(15, 120, page.Width, page.Height)
        Dim rect5 As New XRect(20, 140, page.Width, page.Height)
        Dim rect6 As New XRect(0, 160, page.Width, page.Height)
        Dim rect7 As New XRect(65, 200, page.Width, page.Height)
        Dim rect8 As New XRect(21, 220, page.Width, page.Height)

        Dim imageWidth As Double = 50
        Dim imageHeight As Double = 50

        ' The logo is centred in a band 185 points wide and 50 tall: x = (185 − 50) / 2 = 67.5 and
        ' y = (50 − 50) / 2 = 0.
        gfx.DrawImage(logo, (185 - imageWidth) / 2.0, (50 - imageHeight) / 2.0, imageWidth, imageHeight)
        tf.DrawString(":: DRANOVIK ::", font11b, XBrushes.Black, rect1, XStringFormats.TopLeft)

        ' Each line prefixes its label to the value passed in; the header line above is fixed
        ' text.
        tf.DrawString("Recarga " & compania, font14r, XBrushes.Black, rect2, XStringFormats.TopLeft)
        tf.DrawString("Monto: $" & monto, font14r, XBrushes.Black, rect3, XStringFormats.TopLeft)
        tf.DrawString("Teléfono: " & telefono, font14r, XBrushes.Black, rect4, XStringFormats.TopLeft)
        tf.DrawString("Autorización: " & autorizacion, font14r, XBrushes.Black, rect5, XStringFormats.TopLeft)
        'Paquetes
        tf.DrawString(paquete, font9r, XBrushes.Black, rect6, XStringFormats.TopLeft)

        ' mensaje is "EXITO" for a new sale and empty for a reprint from the grid, and it is drawn
        ' in green.
        tf.DrawString(mensaje, font14b, XBrushes.Green, rect7, XStringFormats.TopLeft)

        tf.DrawString(tiempo, font14r, XBrushes.Black, rect8, XStringFormats.TopLeft)

        ' "tmp/" is relative, so it resolves against the process's current directory, not the
        ' executable's folder.
        If Not Directory.Exists("tmp/") Then Directory.CreateDirectory("tmp/")

        ' The old ticket is deleted first so the save always writes a fresh file.
        If File.Exists("tmp/ticket.pdf") Then File.Delete("tmp/ticket.pdf")
        doc.Save("tmp/ticket.pdf")

        Try
            ' A failure while opening the viewer only shows a message; the PDF stays saved and the
            ' dialog is disposed either way.
            ventana.ShowDialog()
        Catch ex As Exception
            MessageBox.Show("Error al abrir ticket, asegúrese de tener Adobe Reader instalado", "Adobe Reader requerido", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ventana.Dispose()

    End Sub

    ' Obtener Recargas
    Private Sub _obtenerRecargas(ByRef fechaLong As DateTime, Optional ByRef hora As String = Nothing, Optional ByRef numero As String = Nothing)

        ' Asks getVenta for sales on one day, optionally narrowed by hour and number, and shows
        ' the second table of the reply in the grid with a reprint button column. Any failure in
        ' the call, the parse or the column setup shows the same "no data" message.
        Dim recargaWs As New WebService.ApplicationServicesPortTypeClient

        Try
            ' hora is replaced before it is used, so an unchecked hour picker sends an empty Hora
            ' whatever the caller passed.
            If Not dtpVenHora.Checked Then hora = ""

            Dim dt As New DataTable("Consulta")
            ' The date goes out as year-month-day with zero padding, for example day 5 of month 3
            ' becomes "-03-05" after the year.
            Dim YearMonthDay = fechaLong.ToString("yyyy-MM-dd")

            Dim response As String = recargaWs.getVenta("<Recarga><Usuario>" & System.Security.SecurityElement.Escape(vgUser) & "</Usuario><Passwd>" & System.Security.SecurityElement.Escape(vgPass) & "</Passwd><Fecha>" & YearMonthDay & "</Fecha><Hora>" & hora & "</Hora><Numero>" & numero & "</Numero></Recarga>")

            Dim sr As New StringReader(response)
            Dim ds As New DataSet
            ds.Clear()
            ds.ReadXml(sr)

            dt.Clear()
            ' ReadXml infers its tables from the reply's nesting; the rows come from the second
            ' inferred table, so a reply that yields fewer than two tables ends in the catch.
            dt = ds.Tables(1).Copy
            dgvVenRecargas.DataSource = Nothing
            dgvVenRecargas.DataSource = dt

            ' Widths are set by position, so the reply table needs at least five columns; column 3
            ' keeps its automatic width.
            dgvVenRecargas.Columns(0).Width = 170
            dgvVenRecargas.Columns(1).Width = 115
            dgvVenRecargas.Columns(2).Width = 65
            dgvVenRecargas.Columns(4).Width = 80

            ' Removing the old button column first keeps repeated queries from stacking one button
            ' column per query.
            If dgvVenRecargas.Columns.Contains("btnReimprimir") Then dgvVenRecargas.Columns.Remove("btnReimprimir")

            Dim btn As New DataGridViewButtonColumn
            With btn
                .HeaderText = ""
                .Text = "Reimprimir"
                .Name = "btnReimprimir"
            End With
            dgvVenRecargas.Columns.Add(btn)
            ' The new button column is at index 5 when the reply has five columns, and the
            ' painting handler also draws its icon only in column 5.
            dgvVenRecargas.Columns(5).Width = 30

        Catch ex As Exception
            MessageBox.Show("No hay datos para mostrar con los filtros ingresados", "Error.", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ' Ajustar monto
    Private Sub _ajustaMonto(ByVal modo As String)
        ' "paquete" gives a 9 point font and a wide combo whose list opens at 525 for multi-line
        ' package text; any other mode gives a 14 point narrow combo. Both layouts end at the same
        ' right edge: 113 + 385 = 498 and 387 + 111 = 498.
        If modo = "paquete" Then
            cbxRecMonto.Font = New Font(cbxFont.Name, 9)
            cbxRecMonto.DropDownWidth = 525
            cbxRecMonto.Left = 113
            cbxRecMonto.Width = 385
            ' The labels move with the combo so they stay to its left in both layouts.
            lblRecMonto.Left = 18
            lblSigno.Left = 88
        Else
            cbxRecMonto.Font = New Font(cbxFont.Name, 14)
            cbxRecMonto.Left = 387
            cbxRecMonto.Width = 111
            ' The list opens at the combo's own width.
            cbxRecMonto.DropDownWidth = cbxRecMonto.Width
            lblRecMonto.Left = 296
            lblSigno.Left = 366
        End If
    End Sub

#End Region

#Region "Controls"

    Private Sub dgvVenRecargas_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgvVenRecargas.CellPainting
        ' Row −1 is the header, so only data cells in column 5 get the icon.
        If e.ColumnIndex = 5 AndAlso e.RowIndex >= 0 Then
            ' The full cell, including the button face, is painted first so the icon drawn next
            ' sits on top of it.
            e.Paint(e.CellBounds, DataGridViewPaintParts.All)

            ' The bitmap and its icon handle are made on the first paint and kept for every later
            ' cell.
            Static img As Bitmap = My.Resources.printer
            Static ico As System.Drawing.Icon = System.Drawing.Icon.FromHandle(img.GetHicon())

            ' A 3-pixel offset from the cell's top-left corner places the icon inside the button.
            Dim x As Integer = e.CellBounds.Left + 3
            Dim y As Integer = e.CellBounds.Top + 3

            e.Graphics.DrawIcon(ico, x, y)
            ' Handled stops the grid from painting the cell again over the icon.
            e.Handled = True
        End If
    End Sub

    Private Sub dgvVenRecargas_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvVenRecargas.CellContentClick
        Dim senderGrid = DirectCast(sender, DataGridView)

        ' Any button column with a data row triggers a reprint; the header row is excluded.
        If TypeOf senderGrid.Columns(e.ColumnIndex) Is DataGridViewButtonColumn AndAlso e.RowIndex >= 0 Then
            ' The ticket is rebuilt from the current row by position: cell 3 carrier, 2 amount, 1
            ' phone, 4 authorization, 0 time. Empty mensaje and paquete leave the status and
            ' package lines blank on reprints.
            _printTicket(CStr(dgvVenRecargas.CurrentRow.Cells(3).Value), CStr(dgvVenRecargas.CurrentRow.Cells(2).Value), CStr(dgvVenRecargas.CurrentRow.Cells(1).Value), CStr(dgvVenRecargas.CurrentRow.Cells(4).Value), CStr(dgvVenRecargas.CurrentRow.Cells(0).Value), "", "")
        End If
    End Sub

    Private Sub txbRecTelefono_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txbRecTelefono.KeyPress
        ' Backspace (code 8) always passes; any other key outside codes 48–57, the digits 0 to 9,
        ' is marked handled and dropped, so "a" (97) never reaches the box.
        If Asc(e.KeyChar) <> 8 Then
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same digit-only filter as the phone box, applied to the number used to filter the sales
    ''' list.
    ''' </summary>
    Private Sub txbVenDN_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txbVenDN.KeyPress
        If Asc(e.KeyChar) <> 8 Then
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same digit-only filter as the phone box.
    ''' </summary>
    Private Sub txbRecConfirmacion_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txbRecConfirmacion.KeyPress
        If Asc(e.KeyChar) <> 8 Then
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If
        End If
    End Sub

    'Selección de compañia
    Private Sub cbxRecCompania_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxRecCompania.SelectedIndexChanged
        Dim companias As String
        ' Indexes 0–9 map to names spelled exactly like the Compania values in the catalog, in the
        ' order they are loaded; only index 7 uses the package layout. Any other index, such as
        ' −1, changes nothing.
        Select Case cbxRecCompania.SelectedIndex
            Case 0 'Alo
                companias = "Alo"
                _obtenerMontos(companias)
                _ajustaMonto("recarga")
            Case 1 'Cierto
                companias = "Cierto"
                _obtenerMontos(companias)
                _ajustaMonto("recarga")
            Case 2 'Iusacell/AT&T
                companias = "Iusacell/AT&T"
                _obtenerMontos(companias)
                _ajustaMonto("recarga")
            Case 3 'Maztiempo
                companias = "Maztiempo"
                _obtenerMontos(companias)
                _ajustaMonto("recarga")
            Case 4 'Movistar
                companias = "Movistar"
                _obtenerMontos(companias)
                _ajustaMonto("recarga")
            Case 5 'Nextel
                companias = "Nextel"
                _obtenerMontos(companias)
                _ajustaMonto("recarga")
            Case 6 'Telcel
                companias = "Telcel"
                _obtenerMontos(companias)
                _ajustaMonto("recarga")
            Case 7 'Telcel Datos
                companias = "Telcel Datos"
                _obtenerMontos(companias)
                _ajustaMonto("paquete")
            Case 8 'Unefon
                companias = "Unefon"
                _obtenerMontos(companias)
                _ajustaMonto("recarga")
            Case 9 'Virgin
                companias = "Virgin"
                _obtenerMontos(companias)
                _ajustaMonto("recarga")
        End Select
    End Sub

    ' TabControl Draw
    Private Sub tbcRecarga_DrawItem(sender As Object, e As DrawItemEventArgs) Handles tbcRecarga.DrawItem

        ' Obtener Rectangulo
        Select Case e.Index
            ' Tabs 0 and 1 share one fill colour and tab 2 gets another; other indexes keep no
            ' fill.
            Case 0
                e.Graphics.FillRectangle(New SolidBrush(Color.ForestGreen), e.Bounds)
            Case 1
                e.Graphics.FillRectangle(New SolidBrush(Color.ForestGreen), e.Bounds)
            Case 2
                e.Graphics.FillRectangle(New SolidBrush(Color.Magenta), e.Bounds)
        End Select

        Dim tabRect As Rectangle = e.Bounds
        ' Inflate(50, 0) moves the rectangle 50 pixels left and makes it 100 wider, so this first
        ' copy of the title starts left of the tab's own edge.
        tabRect.Inflate(50, 0)

        ' Obtener texto
        e.Graphics.DrawString(tbcRecarga.TabPages(e.Index).Text, Me.Font, SystemBrushes.HighlightText, tabRect)

        ' Background
        Dim g As Graphics
        Dim sText As String
        Dim iX, iY As Integer
        Dim textSize As SizeF
        Dim ctl As TabControl

        ctl = CType(sender, TabControl)
        g = e.Graphics
        sText = ctl.TabPages(e.Index).Text
        'get the size of text
        textSize = g.MeasureString(sText, ctl.Font)

        iX = e.Bounds.Left + 6
        ' The black copy is centred vertically: with a 20-pixel tab and 14-pixel text, iY = top +
        ' (20 − 14) / 2 = top + 3.
        iY = CInt(e.Bounds.Top + (e.Bounds.Height - textSize.Height) / 2)
        g.DrawString(sText, ctl.Font, Brushes.Black, iX, iY)
    End Sub

    ' Botón Consulta
    Private Sub btnVenListar_Click(sender As Object, e As EventArgs) Handles btnVenListar.Click
        ' "H:mm" gives no leading zero for early hours, so 9:05 is sent as "9:05";
        ' _obtenerRecargas blanks it when the hour picker is unchecked.
        _obtenerRecargas(dtpVenFecha.Value, dtpVenHora.Value.ToString("H:mm"), txbVenDN.Text)
    End Sub

    Private Sub txbRecTelefono_TextChanged(sender As Object, e As EventArgs) Handles txbRecTelefono.TextChanged
        Try
            ' Under Mono, Text gives the displayed text, literals included, while TextChanged runs,
            ' so both handlers read the mask's own state.
            If txbRecTelefono.MaskCompleted Then
                telefonoCompleto = True
            Else
                telefonoCompleto = False
            End If

            ' The same enable rule appears in both TextChanged handlers, so Recargar follows
            ' whichever box changed last. A gray label marks the disabled state.
            If telefonoCompleto = True And confirmacionValida = True Then
                btnRecRecargar.Enabled = True
                btnRecRecargar.ForeColor = Color.Black
            Else
                btnRecRecargar.Enabled = False
                btnRecRecargar.ForeColor = Color.Gray
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' confirmacionValida is recomputed only when the confirmation changes, so editing the phone
    ''' afterwards leaves confirmacionValida as it was. _validarCampos compares both numbers again on
    ''' click, and that is what catches this case.
    ''' </summary>
    Private Sub txbRecConfirmacion_TextChanged(sender As Object, e As EventArgs) Handles txbRecConfirmacion.TextChanged
        Try
            ' ToString(False, False) drops prompt characters and mask literals, so only the typed
            ' digits of the two boxes are compared.
            If txbRecConfirmacion.MaskCompleted And txbRecConfirmacion.MaskedTextProvider.ToString(False, False) = txbRecTelefono.MaskedTextProvider.ToString(False, False) Then
                confirmacionValida = True
            Else
                confirmacionValida = False
            End If

            ' Any exception in this handler is swallowed, leaving the button as it was before the
            ' change.
            If telefonoCompleto = True And confirmacionValida = True Then
                btnRecRecargar.Enabled = True
                btnRecRecargar.ForeColor = Color.Black
            Else
                btnRecRecargar.Enabled = False
                btnRecRecargar.ForeColor = Color.Gray
            End If
        Catch ex As Exception
        End Try
    End Sub

    ' Botón actualizar saldo
    Private Sub btnActualizarSaldo_Click(sender As Object, e As EventArgs) Handles btnActualizarSaldo.Click
        ' Reuses the credentials stored by the last successful balance call; a failure shows
        ' erConexion and keeps the shown balance.
        _obtenerSaldo(vgUser, vgPass)
    End Sub

    Private Sub txbRecTelefono_MouseUp(sender As Object, e As EventArgs) Handles txbRecTelefono.MouseUp
        ' Moving the caret to the start makes digits fill the mask from the first position wherever
        ' the box was clicked.
        txbRecTelefono.Select(0, 0)
    End Sub

    Private Sub txbRecConfirmacion_MouseUp(sender As Object, e As EventArgs) Handles txbRecConfirmacion.MouseUp
        ' Same caret reset as the phone box, so confirmation digits also fill from the first
        ' position.
        txbRecConfirmacion.Select(0, 0)
    End Sub

    Private Sub txbVenDN_MouseUp(sender As Object, e As EventArgs) Handles txbVenDN.MouseUp
        ' Same caret reset for the sales-filter number box.
        txbVenDN.Select(0, 0)
    End Sub

#End Region

End Class
