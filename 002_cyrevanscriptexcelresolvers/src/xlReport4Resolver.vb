' Resolves xlReport4 to a constant integer on an XlPivotFormatType value. MEF discovers the class
' through the IElementResolver export. InitializeMetadata adds a single action. CanHandle accepts
' an accessor only when Has0Params is True, and Execute then yields the integer 3.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))> Public Class xlReport4Resolver : Inherits AbstractExcelResolver
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids repeat SubjectTypeIds and ResultTypeIds and must stay
            ' consistent with them.
            MyBase.New("noparam", attributes, ExcelXlPivotFormatTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Execute trusts the earlier CanHandle result. It writes 3 into the accessor, marks
            ' the accessor resolved and returns that same result.
            accessor.result = IntegerType.Result( 3 )
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action0 As New action_noparam(ResolverActionAttributes.Normal)
        Me._actions.Add( action0 )
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlReport4"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPivotFormatTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The Id is built from "excel.xlpivotformattype." and the lowercased Name, and TypeId echoes
    ''' it.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlpivotformattype.xlreport4"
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
