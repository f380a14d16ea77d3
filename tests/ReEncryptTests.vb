''' <summary>
''' Drives the whole re-encryption through postbacks on the live host. It puts rows encrypted with
''' the database's current key into three tables, posts the begin button, and follows each
''' ProcessTable button the page emits until none is left. It then checks that the values decrypt
''' with the pair saved in web.config's Secret1. Both KeptFile objects put web.config and the
''' database back afterwards.
''' </summary>
Public Class ReEncryptTests

    <Fact>
    Public Sub ReEncryptsEveryTableWithNewKeysOnePostBackATableAndSendsTheUserOn()
        Using config As New KeptFile(WebConfig), database As New KeptFile(DatabaseFile)
            Dim settings As DataRow = Query("SELECT EncryptionKey, InitialisationVector FROM SystemSettings").Rows(0)
            Dim oldKey As Byte() = CType(settings(0), Byte()), oldIV As Byte() = CType(settings(1), Byte())
            Query("INSERT INTO BackupSettings (BackupPassword) VALUES (@0)", Encrypt("backup password", oldKey, oldIV))
            ' Notes is left empty to check that an empty value is written back unchanged rather
            ' than encrypted.
            Query("INSERT INTO Passwords (Title, UserName, Password, Notes) VALUES (@0, @1, @2, @3)",
                  Encrypt("Mail", oldKey, oldIV), Encrypt("alice", oldKey, oldIV), Encrypt("s3cret!", oldKey, oldIV), "")
            Query("INSERT INTO WebServers (ServerName) VALUES (@0)", Encrypt("web01", oldKey, oldIV))

            Dim page As Reply = PostBack(GetPage(), "BeginUpgradeButton")
            Dim steps As Integer = 0
            ' Each response names the next button to post inside a ProcessTable('...') call. The
            ' loop ends when a response has none.
            Dim nextButton As Match = Regex.Match(page.Body, "ProcessTable\('(\w+)'\)")
            While nextButton.Success
                page = PostBack(page, nextButton.Groups(1).Value)
                Assert.Equal(200, page.Status)
                steps += 1
                ' After the first step, BackupSettings shows done with its one inserted row, and
                ' DiscoveryJobs is in progress.
                If steps = 1 Then
                    Dim shown As List(Of String()) = Rows(page)
                    Assert.Equal({"BackupSettings", "1", "/images/black-yes-16.png"}, shown(0))
                    Assert.Equal({"DiscoveryJobs", "0", "/images/progress.gif"}, shown(1))
                End If
                nextButton = Regex.Match(page.Body, "ProcessTable\('(\w+)'\)")
            End While
            ' 27 matches the number of KeyRotation_ methods in Upgrade7580, so this means one
            ' postback per table.
            Assert.Equal(27, steps)
            Assert.Contains("FinishProcessing();", page.Body)

            Dim finish As Reply = PostBack(page, "FinishButton")
            Assert.Equal(302, finish.Status)
            Assert.Equal("/upgrades/reencrypt7580/upgradecomplete.aspx", New Uri(New Uri(Address), finish.Location).AbsolutePath)

            ' The new pair is read from the saved file, since only the server knows it.
            Dim secret As String() = Regex.Match(File.ReadAllText(WebConfig), "key=""Secret1"" value=""([^""]+)""").Groups(1).Value.Split(","c)
            Dim newKey As Byte() = Convert.FromBase64String(secret(0)), newIV As Byte() = Convert.FromBase64String(secret(1))
            Assert.Equal("backup password", Decrypt(Query("SELECT BackupPassword FROM BackupSettings").Rows(0)(0), newKey, newIV))
            Dim password As DataRow = Query("SELECT Title, UserName, Password, Notes FROM Passwords").Rows(0)
            Assert.Equal({"Mail", "alice", "s3cret!"}, {"Title", "UserName", "Password"}.Select(Function(column) Decrypt(password(column), newKey, newIV)))
            Assert.Equal("", password("Notes"))
            Assert.Equal("web01", Decrypt(Query("SELECT ServerName FROM WebServers").Rows(0)(0), newKey, newIV))
            ' SQLite integers come back as Int64, hence 1L. Every status row must end at the
            ' waiting value.
            Assert.All(Query("SELECT Status FROM ReEncryptionStatus").Rows.Cast(Of DataRow)(), Sub(row) Assert.Equal(1L, row(0)))
        End Using
    End Sub

    Private Shared Function Encrypt(text As String, key As Byte(), iv As Byte()) As String
        ' Aes.Create's default mode and padding are used with the given key and IV, as in the
        ' page's own re-encryption.
        Using aes As Aes = Aes.Create(), encryptor As ICryptoTransform = aes.CreateEncryptor(key, iv)
            Dim data As Byte() = Encoding.UTF8.GetBytes(text)
            Return Convert.ToBase64String(encryptor.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function

    Private Shared Function Decrypt(value As Object, key As Byte(), iv As Byte()) As String
        Using aes As Aes = Aes.Create(), decryptor As ICryptoTransform = aes.CreateDecryptor(key, iv)
            Dim data As Byte() = Convert.FromBase64String(CStr(value))
            Return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function

End Class
