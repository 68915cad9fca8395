Namespace My.Resources

    ''' <summary>
    ''' Images of the alert window, embedded from Resources\*.png (blank placeholders).
    ''' </summary>
    Friend Module Resources

        ''' <summary>
        ''' Builds the embedded resource name from the root namespace, the given name and ".png", so
        ''' "Save" looks up "AgentAlertDll2015.Save.png"; the name must match the embedded file
        ''' exactly, and an unknown name yields no stream, so the Bitmap constructor throws.
        ''' </summary>
        Private Function ff_Image(ByVal pName As String) As Bitmap
            ' The stream stays open: a Bitmap needs its stream for as long as it lives.
            Return New Bitmap(GetType(Resources).Assembly.GetManifestResourceStream("AgentAlertDll2015." & pName & ".png"))
        End Function

        ''' <summary>
        ''' Each read decodes a new Bitmap with its own open stream, so two reads give two separate
        ''' objects.
        ''' </summary>
        Friend ReadOnly Property AddNew() As Bitmap
            Get
                Return ff_Image("AddNew")
            End Get
        End Property

        Friend ReadOnly Property Approve() As Bitmap
            Get
                Return ff_Image("Approve")
            End Get
        End Property

        ''' <summary>
        ''' The spelling "Cancele" is part of the looked-up resource name, so the embedded file must
        ''' be named that way.
        ''' </summary>
        Friend ReadOnly Property Cancele() As Bitmap
            Get
                Return ff_Image("Cancele")
            End Get
        End Property

        Friend ReadOnly Property Close() As Bitmap
            Get
                Return ff_Image("Close")
            End Get
        End Property

        Friend ReadOnly Property Delete() As Bitmap
            Get
                Return ff_Image("Delete")
            End Get
        End Property

        Friend ReadOnly Property Find() As Bitmap
            Get
                Return ff_Image("Find")
            End Get
        End Property

        Friend ReadOnly Property Help() As Bitmap
            Get
                Return ff_Image("Help")
            End Get
        End Property

        Friend ReadOnly Property ProcessFinal() As Bitmap
            Get
                Return ff_Image("ProcessFinal")
            End Get
        End Property

        ''' <summary>
        ''' The "_16x16" suffix is likewise part of the resource name.
        ''' </summary>
        Friend ReadOnly Property Reject_16x16() As Bitmap
            Get
                Return ff_Image("Reject_16x16")
            End Get
        End Property

        Friend ReadOnly Property Save() As Bitmap
            Get
                Return ff_Image("Save")
            End Get
        End Property

    End Module

End Namespace
