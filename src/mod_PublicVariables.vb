Module mod_PublicVariables

    ' Alle gegevens die de formulieren en mod_DaliGateway_Comm delen.

    Public str_Version As String = "V1.0"
    Public str_VersionDate As String = "01/08/2026"

    ' Interface builds van de Dali Gateway die dit programma aanvaardt.
    Public int_NeedInterfaceBuild() As Integer = {12}
    Public int_InterfaceBuild As Integer
    Public int_FirmwareBuild As Integer

    'Communicatie
    Public byt_TxBuffer(255) As Byte
    ' Groot genoeg voor het langste antwoord: het dataframe van 194 karakters.
    Public byt_RxBuffer(255) As Byte
    Public lng_RxPointer As Long
    Public lng_Timeout As Long
    Public bln_TimeoutFlag As Boolean

    'Ballasten (0..63) en zones (0..15)
    Public bln_BallastExists(63) As Boolean
    Public bln_BallastConn2Zone(63) As Boolean
    Public byt_Ballast_Zone(63) As Byte
    Public bln_ZoneExists(15) As Boolean
    Public bln_ZoneHasEVVANEXAddr(15) As Boolean
    Public byt_Zone_EVVANEXGroup(15) As Byte
    Public byt_Zone_EVVANEXAddress(15) As Byte

    'Dali test (commando O)
    Public int_DaliTest_CommandType As Integer
    Public int_DaliTest_AddressType As Integer
    Public int_DaliTest_ByteH As Integer
    Public int_DaliTest_ByteL As Integer
    Public int_DaliResponse As Integer
    Public int_DaliResponseStatus As Integer

    'Monitor en SyriLor adres lezen
    Public bln_MonitorMode As Boolean
    Public bln_EVVANEXReadAddrMode As Boolean
    Public byt_EVVANEXGroupByte As Byte
    Public byt_EVVANEXAddressByte As Byte
    Public byt_EVVANEXLevelByte As Byte

    'Instellingen PC (PelbeTra.ini, sectie COMPORT)
    Public sINIFile As String
    Public int_PC_ComPort As Integer
    Public int_PC_ComBaudrate As Integer
    Public int_PC_ComDataBits As Integer
    Public int_PC_ComStopBits As Integer
    Public int_PC_ComParity As Integer
    Public int_PC_ByteDelay As Integer
    Public int_PC_DatagramDelay As Integer

    Public Structure COMPort
        Public _Index As Integer
        Public _Bestaat As Boolean
        Public _Bezet As Boolean
    End Structure

    Public COMPorts(31) As COMPort

    ''' <summary>
    ''' Leest een sleutel uit een INI-bestand. Sectie en sleutel zonder onderscheid van
    ''' hoofdletters; ontbreekt het bestand, de sectie of de sleutel, dan komt _default terug.
    ''' </summary>
    Public Function GetFromINI(ByVal _section As String, ByVal _key As String, ByVal _default As String, ByVal _file As String) As String
        Dim inSection As Boolean = False

        If Not IO.File.Exists(_file) Then Return _default
        For Each line As String In IO.File.ReadAllLines(_file)
            line = line.Trim()
            If line.StartsWith("[") Then
                inSection = String.Equals(line.Trim("["c, "]"c), _section, StringComparison.OrdinalIgnoreCase)
            ElseIf inSection AndAlso line.Contains("=") Then
                If String.Equals(line.Split("="c)(0).Trim(), _key, StringComparison.OrdinalIgnoreCase) Then
                    Return line.Substring(line.IndexOf("="c) + 1).Trim()
                End If
            End If
        Next
        Return _default
    End Function

    ''' <summary>
    ''' Schrijft een sleutel in een INI-bestand: een bestaande sleutel wordt vervangen, anders
    ''' komt hij achteraan de sectie, die zo nodig met het bestand wordt aangemaakt.
    ''' </summary>
    Public Sub AddToINI(ByVal _section As String, ByVal _key As String, ByVal _value As String, ByVal _file As String)
        Dim lines As New List(Of String)
        Dim sectionEnd As Integer = -1
        Dim inSection As Boolean = False

        If IO.File.Exists(_file) Then lines.AddRange(IO.File.ReadAllLines(_file))
        For index As Integer = 0 To lines.Count - 1
            Dim line As String = lines(index).Trim()
            If line.StartsWith("[") Then
                inSection = String.Equals(line.Trim("["c, "]"c), _section, StringComparison.OrdinalIgnoreCase)
                If inSection Then sectionEnd = index + 1
            ElseIf inSection Then
                If line.Contains("=") AndAlso String.Equals(line.Split("="c)(0).Trim(), _key, StringComparison.OrdinalIgnoreCase) Then
                    lines(index) = _key & "=" & _value
                    IO.File.WriteAllLines(_file, lines)
                    Exit Sub
                End If
                If line <> "" Then sectionEnd = index + 1
            End If
        Next
        If sectionEnd = -1 Then
            lines.Add("[" & _section & "]")
            sectionEnd = lines.Count
        End If
        lines.Insert(sectionEnd, _key & "=" & _value)
        IO.File.WriteAllLines(_file, lines)
    End Sub

End Module
