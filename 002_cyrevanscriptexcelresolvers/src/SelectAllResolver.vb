' Lets scripts call SelectAll on an Excel shapes collection. The call produces no value for the
' script, so an empty result is reported. The exported resolver registers one action, and its
' getters give the name and type ids that pair a shapes subject with an empty result. CanHandle
' accepts a step whose previous result is a shapes collection. Execute invokes the method and
' stores EmptyType.Result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SelectAllResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' shapes.SelectAll
        _actions.Add(New action_shapes_selectall(ResolverActionAttributes.none))
    End Sub

    ''' <summary>
    ''' Gets the name of this resolver
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SelectAll"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelShapesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Declaring EmptyType as the result type tells the engine that this member yields
            ' nothing a following step can use.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.selectall"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "selectall"
        End Get
    End Property

    Public Class action_shapes_selectall
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The empty result type id given here mirrors ResultTypeIds, so the action and the
            ' resolver describe the same outcome.
            MyBase.New("shapes", attributes, ExcelShapesType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Acceptance rests only on the preceding result being a shapes collection, judged by
            ' its type id.
            If (accessor.prev.result.TypeId = ExcelShapesType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            ' Execute always calls SelectAll, whatever arguments or assignment flag the accessor
            ' carries. Whatever the call returns is ignored, and the accessor is given a fresh
            ' empty result.
            Dim obj = accessor.prev.result.Obj
            obj.SelectAll()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
