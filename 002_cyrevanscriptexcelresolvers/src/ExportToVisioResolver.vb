' Lets a script call ExportToVisio on a list object. The MEF Export attribute registers the class
' as an IElementResolver, and InitializeMetadata adds its single action. That action accepts a
' step only when the previous result carries the list object type id. Its Execute invokes the
' member with no arguments and reports an empty result.
Imports cyrevan.script.common

'# ExportToVisio
'- Excel TypeDefs: ListObject 
' | Object             | signature    | impl  | description                      |
' | ListObject         |              | done  | Export this to Microsoft Visio   |

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ExportToVisioResolver
    Inherits AbstractExcelResolver

    Public Class action_listobject_exporttovisio
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type id given here is EmptyType, the same id ResultTypeIds returns and
            ' the type Execute produces.
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, EmptyType.Id)
            'ListObject.ExportToVisio
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelListObjectType.Id) Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' The argument count is never checked, so any supplied parameters are ignored. The
        ''' late-bound call's return value, if there is one, is discarded, and the step always
        ''' evaluates to an EmptyType result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim value As Object = accessor.prev.result.Obj
            value.ExportToVisio()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' No ElementResolverParameter entries are added, which matches the argument-free call in
        ' Execute.
        _actions.Add(New action_listobject_exporttovisio(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ExportToVisio"
        End Get
    End Property

    ' Define subject type ids for this resolver
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelListObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ' Define resolver Id
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.exporttovisio"
        End Get
    End Property

    ' Define resolver Id
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "exporttovisio"
        End Get
    End Property

End Class
