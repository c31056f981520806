''' <summary>
''' Supplies the developer details attached to the plug-in. Each override returns a constant string,
''' so changing a value means editing its literal here. UpdateURL returns an empty string rather
''' than an address.
''' </summary>
Public Class PlugInAttributes
    Inherits RMA.Rhino.MRhinoPlugInAttributes

    Overrides Function Address() As String

        Return "100 Sample Street, Example City, ST  00000"
    End Function

    Overrides Function Country() As String

        Return "USA"
    End Function

    Overrides Function Email() As String

        Return "contact@hulloffsets.example"
    End Function

    Overrides Function Fax() As String

        Return "<Developer fax>"
    End Function

    Overrides Function Organization() As String

        Return "Example Hull Software"
    End Function

    Overrides Function Phone() As String

        Return "555 010 0100"
    End Function

    Overrides Function UpdateURL() As String

        Return ""
    End Function

    Overrides Function Website() As String

        Return "http://www.hulloffsets.example"
    End Function

End Class
