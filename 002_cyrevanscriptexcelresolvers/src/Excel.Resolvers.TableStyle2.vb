' Reads or sets TableStyle2 on a pivot table. One action is registered; its CanHandle accepts a
' previous result only when the type id equals the pivot table id, and Execute either assigns the
' script value or reads the current style. Reads return an ObjectType wrapper, and after a write
' the pivot table itself stays as the accessor result. The flow matches the list object TableStyle
' resolver, apart from the subject type and the member name.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Excel TableStyle2 resolver, subject type: ExcelPivotTableType, result type: ObjectType
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TableStyle2Resolver
    Inherits AbstractExcelResolver

    Sub New()
    End Sub

    ''' <summary>
    ''' The single action has no declared parameters; assignment is recognised through
    ''' accessor.isSettingValue instead.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' TableStyle2 : parameter:
        _actions.Add(New action_pivottable_tablestyle2(0) _
        )
    End Sub

    ''' <summary>
    ''' element name
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TableStyle2"
        End Get
    End Property

    ''' <summary>
    ''' TableStyle2 property: subject type is ExcelPivotTableType
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    ''' <summary>
    ''' TableStyle2 property: result type is ObjectType
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get 'objecttype
            Return ObjectType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.tablestyle2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "tablestyle2"
        End Get
    End Property

    ' TableStyle2 action: pivottable.tablestyle2
    Public Class action_pivottable_tablestyle2
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a pivot table result passes; any other subject type falls through to False.
            If (accessor.prev.result.TypeId = ExcelPivotTableType.Id) Then
                Return True
            End If
            Return False
        End Function ' CanHandle
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The script value is taken as AnyVal, converted with CStr and passed through
                ' ScriptUtils.UndoubleQuotes before it is assigned; the written value is not
                ' echoed back as the result.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim prev_result_obj = accessor.prev.result.Obj
                prev_result_obj.TableStyle2 = value
                ' Keeping the previous result means a script chain that continues after the
                ' assignment still targets the pivot table.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim prev_result_obj = accessor.prev.result.Obj
                Dim result_obj = prev_result_obj.TableStyle2
                ' The read value is wrapped without conversion, so its type is whatever
                ' TableStyle2 returns.
                accessor.result = ObjectType.Result(result_obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function ' Execute
    End Class

End Class
