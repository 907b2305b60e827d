' Stand-in for the outside LiveLineD20 framework: the module DLLObjects (the shared DB object, the
' signed-in user, machine identity, stored queries, prompts, skin and the MyReturnType outcome enum).
' Written from the callers in src/.

Namespace LiveLineD20

    Public Module DLLObjects

        ''' <summary>The main database; Sub Main sets it: DB = New DB30(cs) : DB.Connect().</summary>
        Public DB As DB30
        Public CurrentUser As New UserInfo20
        Public License As New License10
        Public Skin As New Skin20
        ''' <summary>The connection of the DB30 that called Connect() last (frmPublish tests its State).</summary>
        Public _DBConnection As System.Data.Common.DbConnection

        ''' <summary>Success-like names share 1, cancel-like names share 2 (0 = nothing chosen yet).</summary>
        Public Enum MyReturnType
            Retrieved = 1
            SELECTED = 1
            VALUE_RETURNED = 1
            SingleValue = 1
            Yes = 1
            Yes_ = 1
            OK = 1
            OK_ = 1
            OK_CLICKED = 1
            OK_BUTTON = 1
            Okay = 1
            DATA = 1
            DROP_DOWN = 1
            Succesfull = 1
            Successful = 1
            Saved = 1
            OperationSuccess_Yes = 1
            OperationSuccess_OK = 1
            Finance = 1
            [Exit] = 1
            Cancel = 2
            CANCELED = 2
            CANCEL_BUTTON = 2
            NO = 2
            No_Thanks = 2
            NoData = 2
            OperationCancelled = 2
        End Enum

        ''' <summary>Stored SQL texts (ST_Queries).</summary>
        Public Class LoadQuery
            Public Enum Queries
                GET_COLLECTION_REPORT = 1001
                GET_SALES_REPORT_SUMMARY_REPORT_WISE_CATEGORY = 1002
                GET_SALES_REPORT_SUMMARY_REPORT_WISE_CLUB_GROUP = 1003
                GET_SALES_REPORT_SUMMARY_REPORT_WISE_GROUP = 1004
            End Enum

            Public Shared Function GetQuery(ByVal queryID As Integer) As String
                Dim dt As DataTable = DB.Query("SELECT QueryText FROM ST_Queries WHERE QueryID=@p0", queryID)
                If dt.Rows.Count = 0 Then Throw New InvalidOperationException("Query " & queryID & " is not in ST_Queries.")
                Return dt.Rows(0)(0).ToString()
            End Function
        End Class

        ''' <summary>Look-up lists (ST_Prompts: PromptSeparator, PromptValue, PromptTag, PromptPriority, IsDeleted).</summary>
        Public Class Prompts
            Public Shared Function GetTag(Optional ByVal value As Object = 0, Optional ByVal separator As Object = 0) As String
                Dim dt As DataTable = DB.Query("SELECT PromptTag FROM ST_Prompts WHERE PromptValue=@p0 AND PromptSeparator=@p1 AND IsDeleted=0",
                                               CLng(Val(If(value, 0))), CLng(Val(If(separator, 0))))
                If dt.Rows.Count = 0 Then Return ""
                Return dt.Rows(0)(0).ToString()
            End Function

            Public Shared Sub PopulateCombo(ByVal combo As ComboBox, ByVal separator As Integer)
                Dim dt As DataTable = DB.Query("SELECT PromptTag,PromptValue FROM ST_Prompts WHERE PromptSeparator=@p0 AND IsDeleted=0 ORDER BY PromptPriority,PromptValue", separator)
                combo.DataSource = Nothing
                combo.DisplayMember = "PromptTag"
                combo.ValueMember = "PromptValue"
                combo.DataSource = dt
            End Sub
        End Class

    End Module

    ''' <summary>Machine identity (the framework's licence object): License.Info.</summary>
    Public Class License10
        Public Class MachineInfo
            Private Declare Auto Function GetVolumeInformation Lib "kernel32.dll" (ByVal root As String, ByVal volName As System.Text.StringBuilder, ByVal volNameSize As Integer,
                ByRef serial As UInteger, ByRef maxComponentLength As UInteger, ByRef flags As UInteger, ByVal fsName As System.Text.StringBuilder, ByVal fsNameSize As Integer) As Boolean
            Private _Mac As String
            Private _Disk As String

            ''' <summary>The first non-loopback network card's MAC address (12 hex digits).</summary>
            Public ReadOnly Property LocalMACAddress As String
                Get
                    If _Mac Is Nothing Then
                        _Mac = ""
                        Try
                            For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                                If nic.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
                                Dim b As Byte() = nic.GetPhysicalAddress().GetAddressBytes()
                                If b.Length = 0 OrElse b.All(Function(x) x = 0) Then Continue For
                                _Mac = String.Concat(b.Select(Function(x) x.ToString("X2")))
                                Exit For
                            Next
                        Catch
                        End Try
                    End If
                    Return _Mac
                End Get
            End Property

            ''' <summary>/etc/machine-id (or /var/lib/dbus/machine-id) on Linux, else the system volume serial.</summary>
            Public ReadOnly Property DiskSerialNumber As String
                Get
                    If _Disk Is Nothing Then
                        _Disk = ""
                        Try
                            For Each f As String In {"/etc/machine-id", "/var/lib/dbus/machine-id"}
                                If File.Exists(f) Then _Disk = File.ReadAllText(f).Trim().ToUpperInvariant() : Exit For
                            Next
                            If _Disk = "" AndAlso Environment.OSVersion.Platform = PlatformID.Win32NT Then
                                Dim serial As UInteger, maxLen As UInteger, flags As UInteger
                                If GetVolumeInformation(Path.GetPathRoot(Environment.SystemDirectory), Nothing, 0, serial, maxLen, flags, Nothing, 0) Then _Disk = serial.ToString("X8")
                            End If
                        Catch
                        End Try
                    End If
                    Return _Disk
                End Get
            End Property
        End Class

        Private ReadOnly _Info As New MachineInfo
        Public ReadOnly Property Info As MachineInfo
            Get
                Return _Info
            End Get
        End Property
    End Class

End Namespace
