' Stand-in for Office (no Office, no COM on these machines): what a workbook holds about itself as
' an Office document: properties, inspectors, workflow, signatures, permission, shared workspace,
' sync and smart document. No server is reached: a workbook here is in no workspace or library.
Namespace Excel

    Public Class DocumentProperties
        Inherits OfficeCollection(Of DocumentProperty)

        Public Sub New(ParamArray names As String())
            MyBase.New(Function(p) p.Name)
            For Each n In names
                Items.Add(New DocumentProperty(n))
            Next
        End Sub
    End Class

    Public Class DocumentProperty
        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
        Public Property Value As Object
    End Class

    ''' <summary>Server content-type properties: none outside a document library.</summary>
    Public Class MetaProperties
        Inherits OfficeCollection(Of Object)
    End Class

    Public Class DocumentInspectors
        Inherits OfficeCollection(Of DocumentInspector)

        Public Sub New(ParamArray names As String())
            For Each n In names
                Items.Add(New DocumentInspector(n))
            Next
        End Sub
    End Class

    Public Class DocumentInspector
        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
    End Class

    ''' <summary>Workflow tasks come from a server: none here.</summary>
    Public Class WorkflowTasks
        Inherits OfficeCollection(Of Object)
    End Class

    Public Class SignatureSet
        Inherits OfficeCollection(Of Signature)

        ''' <summary>A new, unsigned signature line.</summary>
        Public Function AddSignatureLine(Optional SigProv As Object = Nothing) As Signature
            Dim s As New Signature()
            Items.Add(s)
            Return s
        End Function
    End Class

    Public Class Signature
        Public ReadOnly Property Setup As New SignatureSetup()
        Public ReadOnly Property IsSigned As Boolean
    End Class

    Public Class SignatureSetup
        Public Property SuggestedSigner As String = ""
    End Class

    Public Class Permission
        Inherits OfficeCollection(Of UserPermission)

        Public Property Enabled As Boolean

        Public Function Add(UserId As Object, Optional Permission As Object = Nothing, Optional ExpirationDate As Object = Nothing) As UserPermission
            Dim p As New UserPermission(CStr(UserId))
            Items.Add(p)
            Return p
        End Function
    End Class

    Public Class UserPermission
        Public Sub New(userId As String)
            Me.UserId = userId
        End Sub

        Public ReadOnly Property UserId As String
    End Class

    Public Class SharedWorkspace
        Public ReadOnly Property Connected As Boolean
        Public ReadOnly Property Members As New SharedWorkspaceMembers()
    End Class

    Public Class SharedWorkspaceMembers
        Inherits OfficeCollection(Of Object)
    End Class

    Public Class Sync
        ' msoSyncStatusNoSharedWorkspace: the workbook is in no shared workspace.
        Public ReadOnly Property Status As Integer = 0

        ''' <summary>There is no server copy to fetch.</summary>
        Public Sub GetUpdate()
        End Sub
    End Class

    Public Class SmartDocument
        Public Property SolutionID As String = ""
    End Class

End Namespace
