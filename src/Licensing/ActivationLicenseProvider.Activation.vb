' Loads a signed, serialized evaluation license into the EvaluationOptions settings, exchanges
' license bytes with a SOAP activation service, and handles trial expiry from a shared timer.
' LoadLicense splits the byte blob into a length-prefixed signature block and a UTF-16 text
' payload of key/value pairs. It passes each value to ParseFlag, ParseInt, DecodeText or
' ParseTimestamp according to the target property. ActivationClient wraps ActivationSoapClient,
' whose synchronous, Begin/End and event-based calls all invoke the same web method and return its
' first result as a byte array. ExpiryTimerHelper guards expiry handling with a lock and a shared
' flag so that repeated timer ticks act only once.
Imports System.ComponentModel
Imports System.IO
Imports System.Threading
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports AppResources

Namespace Licensing
    Partial Friend Class ActivationLicenseProvider
        Inherits LicenseProvider

        Partial Friend Class EvaluationOptions
            ''' <summary>
            ''' Expects a 4-byte Int32 length N, then N signature bytes, then the text payload. For
            ''' example, a 100-byte blob whose prefix is 20 yields a 20-byte sigPart and a 100 - 4 -
            ''' 20 = 76 byte capPart, which is 38 UTF-16 characters. Returns False if any step
            ''' throws and True otherwise. Properties whose keys are absent from the payload keep
            ''' their previous values.
            ''' </summary>
            Friend Function LoadLicense(e As Byte()) As Boolean
                Try
                    Dim oMs = New MemoryStream(e)
                    Dim oBr = New BinaryReader(oMs)

                    ' Reading starts at the length prefix, at offset zero.
                    oMs.Position = 0

                    ' BinaryReader reads the prefix as little-endian. A negative prefix makes
                    ' ReadBytes throw, so LoadLicense returns False. A prefix larger than the data
                    ' makes ReadBytes return only what is left.
                    Dim sigPart = oBr.ReadBytes(oBr.ReadInt32())
                    ' The signature bytes are read here only so that the payload length can be
                    ' worked out. The payload is everything after the 4-byte prefix and the
                    ' signature.
                    Dim capPart = oBr.ReadBytes(CInt(oMs.Length - 4 - sigPart.Length))

                    oBr.Close()

                    ' The payload is UTF-16 little-endian text, matching Encoding.Unicode.
                    Dim txt As String = System.Text.Encoding.Unicode.GetString(capPart, 0, capPart.Length)
                    ' The two collections are emptied so that a reload does not merge with earlier
                    ' entries. Scalar properties are not reset.
                    CustomData.Clear()
                    AdditionalLines.Clear()

                    ' The payload alternates key|value. Integer division drops an unpaired
                    ' trailing element, so "a|1|b|2|c" gives 5 parts, i runs 0..1, and "c" is
                    ' ignored. Unknown keys are skipped silently, and a repeated key lets its last
                    ' value win.
                    Dim parts = txt.Split("|"c)
                    Dim i As Integer
                    For i = 0 To parts.Length \ 2 - 1
                        Dim fieldKey = parts(i * 2)
                        Select Case fieldKey
                            ' Each case compares the key with a resource string. The parser is
                            ' chosen by the property's type: ParseFlag for Booleans, ParseInt for
                            ' integers, DecodeText for text and ParseTimestamp for dates.
                            Case ResourceStrings.GetString2(22860)
                                Flag00 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(22904)
                                Flag01 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(22938)
                                PrimaryText = DecodeText(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(22980)
                                AlternateText = DecodeText(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23008)
                                UseAlternateText = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23028)
                                Flag05 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23050)
                                Flag06 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23072)
                                Flag07 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23098)
                                Flag08 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23126)
                                Flag09 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23136)
                                Flag10 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23146)
                                Flag11 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23158)
                                Flag12 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23166)
                                Flag13 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23190)
                                IsFullVersion = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23216)
                                Text15 = DecodeText(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23242)
                                Flag16 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23252)
                                Flag17 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23274)
                                Flag18 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23302)
                                Flag19 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23322)
                                Text20 = DecodeText(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23352)
                                Flag21 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23386)
                                Number22 = ParseInt(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23420)
                                Text23 = DecodeText(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23444)
                                Number24 = ParseInt(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23488)
                                Number25 = ParseInt(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23520)
                                Flag26 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23558)
                                Flag27 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23590)
                                DayLimit = ParseInt(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23634)
                                Flag29 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23666)
                                ' This is the only field parsed as a timestamp, so a malformed
                                ' value here fails the whole load.
                                TrialPeriod = ParseTimestamp(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23710)
                                Flag31 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23734)
                                Number32 = ParseInt(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23770)
                                Flag33 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23788)
                                Number34 = ParseInt(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23818)
                                Flag35 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23842)
                                UsageLimit = ParseInt(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23878)
                                Flag37 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23900)
                                Number38 = ParseInt(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23934)
                                Flag39 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23950)
                                UseUsageLimit = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(23998)
                                Flag41 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24052)
                                Flag42 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24078)
                                ShutdownOnExpire = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24112)
                                Flag44 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24160)
                                ShowDaysMessage = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24186)
                                ShowExpiredMessage = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24212)
                                Flag47 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24250)
                                Flag48 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24296)
                                Flag49 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24332)
                                ShowUsageMessage = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24362)
                                Flag51 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24386)
                                Flag52 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24426)
                                Flag53 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24466)
                                Flag54 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24510)
                                Flag55 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24542)
                                DaysMessage = DecodeText(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24580)
                                ExpiredMessage = DecodeText(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24618)
                                Text58 = DecodeText(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24668)
                                Text59 = DecodeText(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24726)
                                Text60 = DecodeText(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24774)
                                UsageMessage = DecodeText(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24816)
                                Text62 = DecodeText(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24852)
                                Text63 = DecodeText(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24904)
                                Text64 = DecodeText(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(24960)
                                Text65 = DecodeText(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(25012)
                                Text66 = DecodeText(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(25056)
                                Flag67 = ParseFlag(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(25086)
                                Number68 = ParseInt(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(25130)
                                Text69 = DecodeText(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(25174)
                                Text70 = DecodeText(parts(i * 2 + 1))
                            Case ResourceStrings.GetString2(25200)
                                ' This value is Base64 text that decodes to its own pipe-separated
                                ' key/value list. Encoding it keeps any inner "|" from being split
                                ' by the outer Split.
                                Dim additionalLinesStr As String = DecodeText(parts(i * 2 + 1))
                                Dim lineParts = additionalLinesStr.Split("|"c)
                                Dim j As Integer
                                For j = 0 To lineParts.Length \ 2 - 1
                                    ' In each inner key and value, one resource-string token is
                                    ' replaced by another before the pair is stored. An unpaired
                                    ' trailing inner element is dropped, as in the outer loop.
                                    AdditionalLines.Add(lineParts(j * 2).Replace(ResourceStrings.GetString2(25230), ResourceStrings.GetString2(20242)), lineParts(j * 2 + 1).Replace(ResourceStrings.GetString2(25230), ResourceStrings.GetString2(20242)))
                                Next
                        End Select
                    Next

                    ' This runs after the loop, so the order of keys in the payload does not
                    ' matter. If any of these six flags is set, Flag39 is forced off. VB's Or
                    ' evaluates every operand.
                    If Flag27 Or Flag29 Or Flag31 Or Flag33 Or Flag35 Or Flag37 Then
                        Flag39 = False
                    End If

                    ' The substitution also happens after all fields are read. PrimaryText becomes
                    ' an empty string if AlternateText was absent or empty.
                    If UseAlternateText Then
                        PrimaryText = AlternateText
                    End If

                Catch
                    ' Bad Base64, non-numeric integers, short or invalid timestamps and truncated
                    ' data all end here. Fields assigned before the failure keep their new values,
                    ' and the collections may be partly filled.
                    Return False
                End Try
                Return True
            End Function

            ''' <summary>
            ''' True only for an exact, case-sensitive match with a single resource string. Any
            ''' other text, including an empty value, gives False, so this never throws.
            ''' </summary>
            Friend Function ParseFlag(e As String) As Boolean
                If e = ResourceStrings.GetString2(10660) Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>
            ''' Convert.ToInt32 throws FormatException for non-numeric text and OverflowException
            ''' outside the Int32 range. LoadLicense turns either into a False result.
            ''' </summary>
            Friend Function ParseInt(e As String) As Integer
                Return Convert.ToInt32(e)
            End Function

            ''' <summary>
            ''' An empty value returns an empty string without decoding. Otherwise the Base64 text
            ''' is decoded to UTF-16 and trimmed of surrounding whitespace. Invalid Base64 throws
            ''' FormatException.
            ''' </summary>
            Friend Function DecodeText(e As String) As String
                If e.Length <> 0 Then
                    Dim additionalBytes = Convert.FromBase64String(e)
                    Return System.Text.Encoding.Unicode.GetString(additionalBytes, 0, additionalBytes.Length).Trim()
                End If
                Return ""
            End Function

            ''' <summary>
            ''' Reads four year digits, two month digits and two day digits from the first 8
            ''' characters. If the value is longer than 8, characters 8-11 give hour and minute.
            ''' Lengths under 8, or from 9 to 11, make Substring throw. Out-of-range parts, such as
            ''' month 13, make the DateTime constructor throw. Seconds are always zero.
            ''' </summary>
            Friend Function ParseTimestamp(e As String) As Date
                Dim year = e.Substring(0, 4)
                Dim month = e.Substring(4, 2)
                Dim day = e.Substring(6, 2)
                ' These resource-string defaults apply only when the value holds the date alone.
                Dim hour = ResourceStrings.GetString2(10354)
                Dim minute = ResourceStrings.GetString2(10660)
                If e.Length > 8 Then
                    hour = e.Substring(8, 2)
                    minute = e.Substring(10, 2)
                End If
                ' A value ending with this marker is read as UTC and converted to local time.
                ' Otherwise the result has unspecified kind and is taken as written.
                Dim isUTC = e.EndsWith(ResourceStrings.GetString2(20232))
                If isUTC Then
                    Return New DateTime(Convert.ToInt32(year), Convert.ToInt32(month), Convert.ToInt32(day), Convert.ToInt32(hour), Convert.ToInt32(minute), 0, DateTimeKind.Utc).ToLocalTime()
                Else
                    Return New DateTime(Convert.ToInt32(year), Convert.ToInt32(month), Convert.ToInt32(day), Convert.ToInt32(hour), Convert.ToInt32(minute), 0)
                End If
            End Function

            ''' <summary>
            ''' A shared helper that returns a constant and reads no state.
            ''' </summary>
            Friend Shared Function ReturnTrue() As Boolean
                Return True
            End Function

            ''' <summary>
            ''' The counterpart helper returns the constant False.
            ''' </summary>
            Friend Shared Function ReturnFalse() As Boolean
                Return False
            End Function
        End Class

        ''' <summary>
        ''' Keeps the SOAP proxy typed as Object and casts it back on each call.
        ''' </summary>
        Friend Class ActivationClient
            Private _activationClient As Object

            ''' <summary>
            ''' The string is the service endpoint URL, passed straight to the proxy.
            ''' </summary>
            Public Sub New(e As String)
                _activationClient = New ActivationSoapClient(e)
            End Sub

            ''' <summary>
            ''' Blocks until the service replies. SOAP faults and transport errors surface as
            ''' exceptions from Invoke.
            ''' </summary>
            Public Function Activate2(e As Byte()) As Byte()
                Return CType(_activationClient, ActivationSoapClient).Activate(e)
            End Function
        End Class

        ''' <summary>
        ''' A document/literal wrapped SOAP proxy over SoapHttpClientProtocol. License bytes travel
        ''' as base64Binary in both directions.
        ''' </summary>
        <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.42")>
        <System.Web.Services.WebServiceBindingAttribute(Name:="ActivationServiceSoap", [Namespace]:="http://tempuri.org/")>
        <System.Diagnostics.DebuggerStepThroughAttribute()>
        <System.ComponentModel.DesignerCategoryAttribute("code")>
        Friend Class ActivationSoapClient
            Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

            ''' <summary>
            ''' Created on the first ActivateAsync call and reused by later ones.
            ''' </summary>
            Private _activateCallback As SendOrPostCallback

            ''' <summary>
            ''' Sets only the endpoint URL. Timeouts and credentials keep the base class defaults.
            ''' </summary>
            Public Sub New(url As String)
                Me.Url = url
            End Sub

            Public Event ActivateCompleted As ActivateCompletedEventHandler

            <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Activate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
            Public Function Activate(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal license As Byte()) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
                ' The method name comes from a resource string and has to match the service's web
                ' method name. The first element of results is the return value.
                Dim results As Object() = Me.Invoke(ResourceStrings.GetString2(25246), New Object() {license})
                Return CType(results(0), Byte())
            End Function

            ''' <summary>
            ''' Starts the same call in the Begin/End pattern. The caller must pass the returned
            ''' IAsyncResult to EndActivate.
            ''' </summary>
            Public Function BeginActivate(license As Byte(), callback As System.AsyncCallback, asyncState As Object) As System.IAsyncResult
                Return Me.BeginInvoke(ResourceStrings.GetString2(25246), New Object() {license}, callback, asyncState)
            End Function

            ''' <summary>
            ''' Waits for the call begun by BeginActivate and rethrows any error it hit.
            ''' </summary>
            Public Function EndActivate(asyncResult As System.IAsyncResult) As Byte()
                Dim results As Object() = Me.EndInvoke(asyncResult)
                Return CType(results(0), Byte())
            End Function

            ''' <summary>
            ''' Forwards with no user state.
            ''' </summary>
            Public Overloads Sub ActivateAsync(license As Byte())
                Me.ActivateAsync(license, Nothing)
            End Sub

            ''' <summary>
            ''' Event-based form of the call. Completion is routed through OnActivateCompleted,
            ''' which raises ActivateCompleted. The userState identifies this call for CancelAsync.
            ''' </summary>
            Public Overloads Sub ActivateAsync(license As Byte(), userState As Object)
                If (Me._activateCallback Is Nothing) Then
                    Me._activateCallback = New System.Threading.SendOrPostCallback(AddressOf Me.OnActivateCompleted)
                End If
                Me.InvokeAsync(ResourceStrings.GetString2(25246), New Object() {license}, Me._activateCallback, userState)
            End Sub

            ''' <summary>
            ''' Wraps the base completion arguments in the typed event args. If no handler is
            ''' attached, RaiseEvent does nothing.
            ''' </summary>
            Private Sub OnActivateCompleted(arg As Object)
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ActivateCompleted(Me, New ActivateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End Sub

            ''' <summary>
            ''' Exposes the base cancellation publicly. The pending call matching userState
            ''' completes with Cancelled set to True.
            ''' </summary>
            Public Shadows Sub CancelAsync(userState As Object)
                MyBase.CancelAsync(userState)
            End Sub
        End Class

        ''' <summary>
        ''' Completion data for ActivateAsync, giving typed access to the returned license bytes.
        ''' </summary>
        <System.Diagnostics.DebuggerStepThroughAttribute()>
        <System.ComponentModel.DesignerCategoryAttribute("code")>
        <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.42")>
        Friend Class ActivateCompletedEventArgs
            Inherits System.ComponentModel.AsyncCompletedEventArgs

            Private _results As Object()

            ''' <summary>
            ''' The results array may be Nothing when the call failed or was cancelled. GetResult
            ''' checks for that before reading it.
            ''' </summary>
            Friend Sub New(results As Object(), exception As System.Exception, cancelled As Boolean, userState As Object)
                MyBase.New(exception, cancelled, userState)
                Me._results = results
            End Sub

            ''' <summary>
            ''' RaiseExceptionIfNecessary throws if the call failed or was cancelled. A handler
            ''' therefore never reads a missing result and has to be ready for that exception.
            ''' </summary>
            Public Function GetResult() As Byte()
                Me.RaiseExceptionIfNecessary()
                Return CType(Me._results(0), Byte())
            End Function
        End Class

        Partial Private Class ExpiryTimerHelper
            ''' <summary>
            ''' The callback for this timer is CheckExpiry, whose single Object parameter matches
            ''' TimerCallback.
            ''' </summary>
            Friend Shared ExpiryTimer As System.Threading.Timer
            ''' <summary>
            ''' Set before HandleExpiry runs, so later ticks skip expiry handling even if that call
            ''' throws.
            ''' </summary>
            Private Shared _expiryHandled As Boolean
            ''' <summary>
            ''' SyncLock throws on Nothing, so this must hold an object before the first tick.
            ''' </summary>
            Private Shared _lockObject As Object

            ''' <summary>
            ''' Timer callbacks run on pool threads and can overlap. The lock and flag let at most
            ''' one tick run HandleExpiry while the flag stays set. The timer is disposed only after
            ''' HandleExpiry returns normally.
            ''' </summary>
            Friend Shared Sub CheckExpiry(e As Object)
                SyncLock _lockObject
                    If Not _expiryHandled AndAlso IsExpired Then
                        _expiryHandled = True
                        HandleExpiry(True)
                        DisposeTimer()
                    End If
                End SyncLock
            End Sub

            ''' <summary>
            ''' Disposing and then clearing the field makes a repeated call harmless. Once the field
            ''' is Nothing, no further ticks are scheduled through it.
            ''' </summary>
            Public Shared Sub DisposeTimer()
                If Not ExpiryTimer Is Nothing Then
                    ExpiryTimer.Dispose()
                End If
                ExpiryTimer = Nothing
            End Sub
        End Class

    End Class

End Namespace
