' Resolves the Excel constants member xlContents to the fixed integer 2. MEF exports the class as
' an IElementResolver. InitializeMetadata adds one get action, which accepts an access only when
' it has no parameters. That action's Execute stores 2 on the accessor, sets Resolved and returns
' the result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlContentsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The list holds just this action, so an access with parameters finds no handler in this
    ''' resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(ResolverActionAttributes.Get)
        _actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares the same subject and result ids that SubjectTypeIds and ResultTypeIds
            ' report below.
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' xlConstants, xlCorner and xlDiamond also return 2, so a caller cannot map this
            ' number back to one name.
            accessor.Result = IntegerType.Result(2)
            accessor.Resolved = True
            Return accessor.Result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlContents"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlcontents"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
