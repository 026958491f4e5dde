' Builds a network-settings XML file from the choices on frmConfigSAT, writing one element per
' line to C:\Windows\CONFIGREDESAT.xml. Parametros goes through three independent choices in
' order: Wi-Fi or Ethernet, automatic (DHCP) or fixed IP, and proxy mode 0, 1 or 2. It copies each
' value it uses into the shared fields and writes the matching elements. The writer must be
' flushed and closed before WebBrowser2 opens the file. GeradoXMLConfig is set to "S" only after
' the file has been shown.
Imports System.IO

Public Class classConfiguracaoRede
    ''' <summary>
    ''' Each field is set only in the branch that runs, so it keeps its value from an earlier call
    ''' otherwise; for example, ProxyIP is not cleared when the proxy choice later becomes index 0.
    ''' </summary>
    Public Shared TipoInternet, NomeRedeWireless, SegurancaRedeWireless, SenhaRedeWireless As String
    Public Shared TipoRede, UsuarioIPAuto, SenhaIPAuto As String
    Public Shared lanIP, lanMASK, lanGW, lanDNS1, lanDNS2 As String
    Public Shared Proxy, ProxyIP, ProxyPorta, ProxyUser, ProxySenha As String
    ''' <summary>
    ''' XmL is reused to hold each line before it is written; only its last value,
    ''' "&lt;/config&gt;", remains after the call.
    ''' </summary>
    Public Shared XmL, GeradoXMLConfig As String


    ''' <summary>
    ''' Call this only after the frmConfigSAT controls hold the chosen settings; File.CreateText
    ''' replaces any existing file, and an unwritable path throws before any element is written.
    ''' </summary>
    Public Shared Sub Parametros()

        'Arquivo XML
        objLogFile = File.CreateText("C:\Windows\CONFIGREDESAT.xml")
        XmL = "<?xml version=""1.0"" encoding=""UTF-8""?>"
        objLogFile.WriteLine(XmL)
        XmL = "<config>"
        objLogFile.WriteLine(XmL)

        With frmConfigSAT
            ' Both branches write a tipoInter element; the Wi-Fi branch also writes SSID,
            ' seg and codigo.
            If .checkboxRedeSemFio.Checked = True Then

                TipoInternet = "WIFI"
                NomeRedeWireless = .txtNomeRedeSemFio.Text
                SegurancaRedeWireless = .cboxTipoSegurancaRede.Text
                SenhaRedeWireless = .txtSenhaRedeSemFio.Text
                XmL = "<tipoInter>" & TipoInternet & "</tipoInter>"
                objLogFile.WriteLine(XmL)
                ' SecurityElement.Escape turns <, >, &, quotes and apostrophes into entities, so
                ' free text such as an SSID containing "&" cannot break the XML.
                XmL = "<SSID>" & System.Security.SecurityElement.Escape(NomeRedeWireless) & "</SSID>"
                objLogFile.WriteLine(XmL)
                XmL = "<seg>" & System.Security.SecurityElement.Escape(SegurancaRedeWireless) & "</seg>"
                objLogFile.WriteLine(XmL)
                XmL = "<codigo>" & System.Security.SecurityElement.Escape(SenhaRedeWireless) & "</codigo>"
                objLogFile.WriteLine(XmL)

            Else
                TipoInternet = "ETHE"
                XmL = "<tipoInter>" & TipoInternet & "</tipoInter>" 'Wi-Fi "WIFI" ou Ethernet "ETHE"
                objLogFile.WriteLine(XmL)
            End If

            ' If neither radio button is checked, no tipoLan element or address data is written.
            If .rdbIPAutomatico.Checked = True Then

                TipoRede = "DHCP"
                UsuarioIPAuto = .txtUsuarioIPAuto.Text
                SenhaIPAuto = .txtSenhaIPAuto.Text
                XmL = "<tipoLan>" & TipoRede & "</tipoLan>"
                objLogFile.WriteLine(XmL)
                XmL = "<usuario>" & System.Security.SecurityElement.Escape(UsuarioIPAuto) & "</usuario>"
                objLogFile.WriteLine(XmL)
                XmL = "<senha>" & System.Security.SecurityElement.Escape(SenhaIPAuto) & "</senha>"
                objLogFile.WriteLine(XmL)
            ElseIf .rdbIPManual.Checked = True Then

                TipoRede = "IPFIX"
                lanIP = (Replace(.mtxtEnderecoIP.Text, "_", "")).Replace(",", ".").Replace(" ", "")
                lanMASK = (Replace(.mtxtMascaraRede.Text, "_", "")).Replace(",", ".").Replace(" ", "")
                lanGW = (Replace(.mtxtGateway.Text, "_", "")).Replace(",", ".").Replace(" ", "")
                ' Text made only of spaces and commas means the DNS mask was left blank; the field
                ' then becomes empty and its element is skipped further down.
                If .mtxtDNS1.Text = "   ,   ,   ," Then
                    lanDNS1 = ""
                Else
                    lanDNS1 = Replace(.mtxtDNS1.Text, "_", "").Replace(",", ".").Replace(" ", "")
                End If
                If .mtxtDNS2.Text = "   ,   ,   ," Then
                    lanDNS2 = ""
                Else
                    lanDNS2 = Replace(.mtxtDNS2.Text, "_", "").Replace(",", ".").Replace(" ", "")
                End If
                XmL = "<tipoLan>" & TipoRede & "</tipoLan>"
                objLogFile.WriteLine(XmL)
                XmL = "<lanIP>" & lanIP & "</lanIP>"
                objLogFile.WriteLine(XmL)
                XmL = "<lanMask>" & lanMASK & "</lanMask>"
                objLogFile.WriteLine(XmL)
                XmL = "<lanGW>" & lanGW & "</lanGW>"
                objLogFile.WriteLine(XmL)
                ' Both DNS elements are optional, so the file may have an IP, mask and gateway but
                ' no DNS.
                If lanDNS1 <> "" Then
                    XmL = "<lanDNS1>" & lanDNS1 & "</lanDNS1>"
                    objLogFile.WriteLine(XmL)
                End If
                If lanDNS2 <> "" Then
                    XmL = "<lanDNS2>" & lanDNS2 & "</lanDNS2>"
                    objLogFile.WriteLine(XmL)
                End If
            End If
            ' A SelectedIndex outside 0 to 2, including -1 for no selection, writes no proxy
            ' element at all.
            If .cboxProxySelect.SelectedIndex = 0 Then 'NÂO
                Proxy = CStr(0)
                XmL = "<proxy>" & Proxy & "</proxy>"
                objLogFile.WriteLine(XmL)
            ' Index 1 writes the same elements as index 2, user and password included; only the
            ' proxy value differs.
            ElseIf .cboxProxySelect.SelectedIndex = 1 Then 'SIM, SEM AUTENTICAÇÃO
                Proxy = CStr(1)
                ProxyIP = (Replace(.mtxtEnderecoIPProxy.Text, "_", "")).Replace(",", ".").Replace(" ", "")
                ' The port is taken as typed, without the cleanup applied to the IP.
                ProxyPorta = .mtxtPortaProxy.Text
                ProxyUser = .txtUsuarioProxy.Text
                ProxySenha = .txtSenhaProxy.Text
                XmL = "<proxy>" & Proxy & "</proxy>"
                objLogFile.WriteLine(XmL)
                XmL = "<proxy_ip>" & ProxyIP & "</proxy_ip>"
                objLogFile.WriteLine(XmL)
                XmL = "<proxy_porta>" & ProxyPorta & "</proxy_porta>"
                objLogFile.WriteLine(XmL)
                XmL = "<proxy_user>" & System.Security.SecurityElement.Escape(ProxyUser) & "</proxy_user>"
                objLogFile.WriteLine(XmL)
                XmL = "<proxy_senha>" & System.Security.SecurityElement.Escape(ProxySenha) & "</proxy_senha>"
                objLogFile.WriteLine(XmL)
            ElseIf .cboxProxySelect.SelectedIndex = 2 Then 'SIM, COM AUTENTICAÇÃO
                Proxy = CStr(2)
                ProxyIP = (Replace(.mtxtEnderecoIPProxy.Text, "_", "")).Replace(",", ".").Replace(" ", "")
                ProxyPorta = .mtxtPortaProxy.Text
                ProxyUser = .txtUsuarioProxy.Text
                ProxySenha = .txtSenhaProxy.Text
                XmL = "<proxy>" & Proxy & "</proxy>"
                objLogFile.WriteLine(XmL)
                XmL = "<proxy_ip>" & ProxyIP & "</proxy_ip>"
                objLogFile.WriteLine(XmL)
                XmL = "<proxy_porta>" & ProxyPorta & "</proxy_porta>"
                objLogFile.WriteLine(XmL)
                XmL = "<proxy_user>" & System.Security.SecurityElement.Escape(ProxyUser) & "</proxy_user>"
                objLogFile.WriteLine(XmL)
                XmL = "<proxy_senha>" & System.Security.SecurityElement.Escape(ProxySenha) & "</proxy_senha>"
                objLogFile.WriteLine(XmL)
            End If
        End With

        'Arquivo XML
        XmL = "</config>"
        objLogFile.WriteLine(XmL)


        'Arquivo XML
        objLogFile.Flush()
        objLogFile.Close()

        'Exibe o Arquivo XML no WebBrowser2
        frmConfigSAT.WebBrowser2.Navigate("C:\Windows\CONFIGREDESAT.xml")
        ' GeradoXMLConfig marks that the file has been written and shown.
        GeradoXMLConfig = "S"
    End Sub

End Class
