Namespace ProfManLoader
    ''' <summary>
    ''' Hands clsMain new objects of the ProfMan library, which edits the MAPI profiles.
    ''' </summary>
    Public Class ProfManLoader
        Public Shared ReadOnly Property new_Profiles As ProfMan.Profiles
            Get
                Return New ProfMan.Profiles
            End Get
        End Property

        Public Shared ReadOnly Property new_PropertyBag As ProfMan.PropertyBag
            Get
                Return New ProfMan.PropertyBag
            End Get
        End Property
    End Class
End Namespace
