' Stand-in for the recharge provider's SOAP service (ApplicationServicesPortType), which can't be
' had here. It answers getSaldo, RecargaEWSandroid and getVenta over SOAP 1.1 at the address of
' src/App.config, with the accounts of cuentas.xml; balances and sales live in memory.

Public Module Servidor

    ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Public Cuentas As XElement

    Sub Main(args As String())
        Dim prefijo = If(args.Length > 0, args(0), "http://localhost:8731/")
        Iniciar(prefijo, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "cuentas.xml"))
        Console.WriteLine("Servidor de recargas en " & prefijo)
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Public Sub Iniciar(prefijo As String, archivo As String)
        Cuentas = XElement.Load(archivo)
        Dim listener As New HttpListener()
        listener.Prefixes.Add(prefijo)
        listener.Start()
        Dim hilo As New Thread(Sub()
                                   Do
                                       Dim ctx = listener.GetContext()
                                       Try
                                           Atender(ctx)
                                       Catch ex As Exception
                                           ctx.Response.StatusCode = 500
                                           ctx.Response.Close()
                                       End Try
                                   Loop
                               End Sub)
        hilo.IsBackground = True
        hilo.Start()
    End Sub

    Sub Atender(ctx As HttpListenerContext)
        Dim operacion = XDocument.Load(ctx.Request.InputStream).Root.Element(Soap + "Body").Elements().First()
        Dim respuesta As XElement
        SyncLock Cuentas
            Try
                respuesta = Responder(operacion.Name.LocalName, XElement.Parse(operacion.Elements().First().Value))
            Catch ex As Exception
                respuesta = Fallo("Petición inválida")
            End Try
        End SyncLock
        Dim ns = operacion.Name.Namespace
        Dim sobre As New XElement(Soap + "Envelope", New XElement(Soap + "Body",
            New XElement(ns + (operacion.Name.LocalName & "Response"),
                New XElement(ns + (operacion.Name.LocalName & "Result"), respuesta.ToString(SaveOptions.DisableFormatting)))))
        Dim bytes = Encoding.UTF8.GetBytes(sobre.ToString(SaveOptions.DisableFormatting))
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

    Function Fallo(mensaje As String) As XElement
        Return <Recarga><Respuesta><Error><%= mensaje %></Error></Respuesta></Recarga>
    End Function

    Function Responder(operacion As String, datos As XElement) As XElement
        Dim cuenta = Cuentas.<Cuenta>.FirstOrDefault(Function(c) c.@Usuario = datos.<Usuario>.Value AndAlso c.@Passwd = datos.<Passwd>.Value)
        If cuenta Is Nothing Then Return Fallo("Usuario o contraseña incorrectos")

        Select Case operacion
            Case "getSaldo"
                Return <Recarga><Respuesta><Saldo><%= cuenta.@Saldo %></Saldo></Respuesta></Recarga>

            Case "RecargaEWSandroid"
                Dim telefono = datos.<Telefono>.Value, monto As Decimal
                Dim saldo = Decimal.Parse(cuenta.@Saldo, Inv)
                If telefono Is Nothing OrElse telefono.Length <> 10 OrElse Not telefono.All(AddressOf Char.IsDigit) Then Return Fallo("Número de teléfono inválido")
                If Not Decimal.TryParse(datos.<Monto>.Value, NumberStyles.Number, Inv, monto) OrElse monto <= 0 Then Return Fallo("Monto inválido")
                If monto > saldo Then Return Fallo("Saldo insuficiente")

                cuenta.@Saldo = (saldo - monto).ToString("0.00", Inv)
                Dim folio = (Cuentas.<Cuenta>.<Venta>.Count() + 1).ToString("000000")
                cuenta.Add(<Venta Fecha=<%= DateTime.Now.ToString("s") %> Telefono=<%= telefono %> Monto=<%= datos.<Monto>.Value %>
                               Carrier=<%= datos.<Carrier>.Value %> Folio=<%= folio %> Codigo=<%= datos.<Codigo>.Value %>/>)
                Return <Recarga><Respuesta>
                                    <Folio><%= folio %></Folio>
                                    <Carrier><%= datos.<Carrier>.Value %></Carrier>
                                    <Cantidad><%= datos.<Monto>.Value %></Cantidad>
                                    <Telefono><%= telefono %></Telefono>
                                </Respuesta></Recarga>

            Case "getVenta"
                Dim desde = If(datos.<Hora>.Value = "", TimeSpan.Zero, TimeSpan.Parse(datos.<Hora>.Value, Inv))
                Dim ventas = (From v In cuenta.<Venta>
                             Let hora = Date.Parse(v.@Fecha, Inv)
                             Where hora.ToString("yyyy-MM-dd") = datos.<Fecha>.Value AndAlso hora.TimeOfDay >= desde AndAlso
                                   (datos.<Numero>.Value = "" OrElse v.@Telefono = datos.<Numero>.Value)
                             Select <Venta>
                                        <Fecha><%= hora.ToString("dd/MM/yyyy H:mm:ss", Inv) %></Fecha>
                                        <Telefono><%= v.@Telefono %></Telefono>
                                        <Monto><%= v.@Monto %></Monto>
                                        <Carrier><%= v.@Carrier %></Carrier>
                                        <Autorizacion><%= v.@Folio %></Autorizacion>
                                    </Venta>).ToList()
                Return <Recarga><Respuesta><Total><%= ventas.Count %></Total></Respuesta><%= ventas %></Recarga>
        End Select
        Return Fallo("Operación desconocida")
    End Function

End Module
