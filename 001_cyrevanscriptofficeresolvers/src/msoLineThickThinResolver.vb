' Resolves msoLineThickThin as a read-only constant: used with no arguments on a subject typed
' OfficeMsoLineStyleType, it yields the integer 4 as an IntegerType result. InitializeMetadata
' registers the one action. CanHandle admits only argument-free use, and Execute stores the fixed
' Result on the accessor, marks it resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a container
''' importing that contract discovers it without explicit registration.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoLineThickThinResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(ResolverActionAttributes.Readonly)
        _actions.Add(noparamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoLineThickThin"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoLineStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id is the line-style prefix "office.msolinestyle." followed by the element name
            ' in lower case.
            Return "office.msolinestyle.msolinethickthin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

#Region "action_0params"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoLineStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Example: msoLineThickThin written without arguments makes Has0Params True, so the
            ' action runs; when Has0Params is False, it returns False.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The 4 is fixed in code, and the sibling msoLineThinThick and msoLineThinThin
            ' resolvers return 3 and 2 under the same subject type. Changing one value could make
            ' two line styles resolve to the same number.
            Dim actionResult As Result = IntegerType.Result(4)
            accessor.result = actionResult
            ' The result is assigned before resolved is raised, and the method returns
            ' accessor.result as it stands after both writes.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
