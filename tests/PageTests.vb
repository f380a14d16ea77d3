''' <summary>
''' Runs the page on the live host and checks three things. The theme values in SystemSettings must
''' appear as the style block in the head. Each status value must map to its grid image. A Secret1
''' entry not written in the expected form must send the first request to the web config error page.
''' </summary>
Public Class PageTests

    <Fact>
    Public Sub FirstLoadPutsTheThemeFromTheDatabaseIntoTheHead()
        Using New KeptFile(DatabaseFile)
            Query("UPDATE SystemSettings SET BackgroundColour = @0, ContentAreaColour = @1, BorderColour = @2, HeadingFont = @3, HeadingFontColour = @4",
                  "#010101", "#020202", "#030303", "Tahoma", "#040404")

            Dim head As String = Regex.Match(GetPage().Body, "<head.*</head>", RegexOptions.Singleline).Value
            Assert.Contains(String.Join(Environment.NewLine,
                "<style type=""text/css"">",
                ".PageBackground { background-color: #010101; }",
                ".contentAreaBackgroundBorderColor { background-color: #020202; border-color: #030303; }",
                ".contentAreaBorderColor { border-color: #030303; }",
                ".headingTextFont { font-family: Tahoma; color: #040404; }",
                "</style>"), head)
        End Using
    End Sub

    <Fact>
    Public Sub StatusImageShowsInProgressWaitingAndDoneAndNoneForAnyOtherValue()
        Using New KeptFile(DatabaseFile)
            Dim statuses As Integer() = {0, 1, 2, 7}
            For index As Integer = 0 To statuses.Length - 1
                ' StatusID 1 to 4 get 0, 1, 2 and 7, so the first four grid rows, in StatusID
                ' order, show one status each.
                Query("UPDATE ReEncryptionStatus SET Status = @0 WHERE StatusID = @1", statuses(index), index + 1)
            Next

            ' Rows gives an empty string when a row's img has no src, which is what the value 7
            ' must produce.
            Assert.Equal({"/images/progress.gif", "/images/black-password-sync-tasks-16.png", "/images/black-yes-16.png", ""},
                         Rows(GetPage()).Take(4).Select(Function(row) row(2)))
        End Using
    End Sub

    <Fact>
    Public Sub FirstLoadWithoutTheExactEmptySecret1EntryRedirectsToTheWebConfigError()
        Using New KeptFile(WebConfig)
            ' Only the space before the closing /> is removed. The key and its empty value are
            ' unchanged, so the entry differs from the expected text by that one character alone.
            File.WriteAllText(WebConfig, File.ReadAllText(WebConfig).Replace("<add key=""Secret1"" value="""" />", "<add key=""Secret1"" value=""""/>"))

            Dim page As Reply = GetPage()
            Assert.Equal(302, page.Status)
            ' Location may be relative, so it is resolved against Address and only the path is
            ' compared.
            Assert.Equal("/error/webconfigpermissions.aspx", New Uri(New Uri(Address), page.Location).AbsolutePath)
        End Using
    End Sub

End Class
