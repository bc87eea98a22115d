' Gives scripts read and write access to a pivot field's BaseField property through a single
' nested action, exported for MEF composition as an IElementResolver. The action matches only when
' the previous step's result carries the pivot field type id. A read wraps the property as a
' generic ObjectType result. A write stores the unquoted script value and passes the pivot field
' result along unchanged.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class BaseFieldResolver : Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only one action is registered, so pivot fields are the only subject this resolver serves.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 As action_pivotfield_basefield = New action_pivotfield_basefield(0)
        _actions.Add(action_0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BaseField"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    ''' <summary>
    ''' ObjectType is declared here rather than a specific Excel type, and the action's constructor
    ''' and read path use the same id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.basefield"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "basefield"
        End Get
    End Property

    Public Class action_pivotfield_basefield : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matching looks only at the type id of the previous step's result; the other
            ' arguments are ignored.
            If (accessor.prev.result.TypeId = ExcelPivotFieldType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The script value goes through UndoubleQuotes before it is stored. Returning the
            ' previous result lets a chained expression keep addressing the same pivot field.
            If (accessor.isSettingValue) Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim container = accessor.prev.result.Obj
                container.BaseField = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim container = accessor.prev.result.Obj
                Dim prop = container.BaseField
                ' The value is wrapped generically as ObjectType, matching the ResultTypeIds
                ' declared above.
                accessor.result = ObjectType.Result(prop)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
