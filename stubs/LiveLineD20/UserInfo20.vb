' Stand-in for the outside LiveLineD20 framework: UserInfo20, the signed-in user (DLLObjects.CurrentUser),
' with its sign-in details and the rights check over ST_UP_UserRights. Written from the callers in src/.

Namespace LiveLineD20

    Public Class UserInfo20

        Public Class LoginInformation
            ''' <summary>A new GUID for every sign-in.</summary>
            Public Property AuthenticationSignature As String
            Public Property LoginDateTime As DateTime
        End Class

        Public Property UserInfoAutoID As String
        Public Property UserTitle As String
        Public Property OrganizationID As String
        Public Property LocationID As String
        Public Property IsLoggedIn As Boolean
        Public Property LoginInfo As New LoginInformation

        ''' <summary>True when this signed-in user holds the right (a row in ST_UP_UserRights).</summary>
        Public Function HasRight(ByVal rightID As Integer) As Boolean
            If Not IsLoggedIn OrElse String.IsNullOrEmpty(UserInfoAutoID) Then Return False
            Return HoldsRight(UserInfoAutoID, rightID)
        End Function

        Friend Shared Function HoldsRight(ByVal userInfoAutoID As String, ByVal rightID As Integer) As Boolean
            Return CLng(DLLObjects.DB.Scalar("SELECT COUNT(*) FROM ST_UP_UserRights WHERE UserInfoAutoID=@p0 AND AccessRightID=@p1", userInfoAutoID, rightID)) > 0
        End Function

        ''' <summary>SHA-256 of the UTF-8 password as lowercase hex (what SHA2(password,256) stores).</summary>
        Public Shared Function HashPassword(ByVal password As String) As String
            Using sha As SHA256 = SHA256.Create()
                Dim sb As New StringBuilder
                For Each b As Byte In sha.ComputeHash(Encoding.UTF8.GetBytes(If(password, "")))
                    sb.Append(b.ToString("x2"))
                Next
                Return sb.ToString()
            End Using
        End Function

        ''' <summary>The user with this title and password (not deleted), not yet marked signed in; Nothing otherwise.</summary>
        Public Shared Function Verify(ByVal userTitle As String, ByVal password As String) As UserInfo20
            If String.IsNullOrWhiteSpace(userTitle) OrElse password Is Nothing Then Return Nothing
            Dim dt As DataTable = DLLObjects.DB.Query("SELECT UserInfoAutoID,UserTitle,UserPassword,OrganizationID,LocationID FROM ST_UP_UserInfo20 WHERE UserTitle=@p0 AND IsDeleted=0", userTitle.Trim())
            If dt.Rows.Count = 0 Then Return Nothing
            Dim r As DataRow = dt.Rows(0)
            Dim stored As String = If(IsDBNull(r("UserPassword")), "", r("UserPassword").ToString().Trim().ToLowerInvariant())
            If stored = "" OrElse stored <> HashPassword(password) Then Return Nothing
            Return New UserInfo20 With {
                .UserInfoAutoID = r("UserInfoAutoID").ToString(),
                .UserTitle = r("UserTitle").ToString(),
                .OrganizationID = If(IsDBNull(r("OrganizationID")), "", r("OrganizationID").ToString()),
                .LocationID = If(IsDBNull(r("LocationID")), "", r("LocationID").ToString())}
        End Function

    End Class

End Namespace
