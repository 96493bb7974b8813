Imports peldeVio.Utility

Public Class ValidationTests

    <Fact>
    Public Sub IsValidUriAcceptsOnlyWebPrefixes()
        ' An upper-case scheme passes, so the prefix check ignores case.
        Assert.True(Validation.IsValidUri("HTTP://example.org"))
        ' A www host passes even without a scheme.
        Assert.True(Validation.IsValidUri("www.example.org"))
        Assert.False(Validation.IsValidUri("ftp://example.org"))
        ' Nothing gives False rather than an exception.
        Assert.False(Validation.IsValidUri(Nothing))
    End Sub

End Class
