' Lets scripts read or assign the TextFileFixedColumnWidths setting of an Excel query table.
' InitializeMetadata registers one nested action. At run time that action's CanHandle accepts an
' element only when the previous step in the chain produced a query table. Execute then either
' writes the script value onto that table or reads the setting back as an object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export lets a composition container find this class as an IElementResolver without a
''' direct reference to it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class TextFileFixedColumnWidthsResolver
	Inherits AbstractExcelResolver
#Region "Metadata"
	Protected Overrides Sub InitializeMetadata()
        Dim action_0 As New action_querytable_textfilefixedcolumnwidths(ResolverActionAttributes.None)
		_actions.Add(action_0)
	End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "TextFileFixedColumnWidths"
        End Get
    End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelQueryTableType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ObjectType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.textfilefixedcolumnwidths"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "textfilefixedcolumnwidths"
		End Get
	End Property
#End Region
#Region "Actions"
    ''' <summary>
    ''' This is the only action the resolver registers. Its base constructor receives "querytable",
    ''' the attributes, and the same subject and result type ids that the resolver reports.
    ''' </summary>
    Public Class action_querytable_textfilefixedcolumnwidths
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result is checked, so any subject other than a
            ' query table makes the action decline.
            If Not accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then '.name =
                ' In the assignment form, the value is read through AnyVal rather than a typed
                ' accessor and passed through UndoubleQuotes before it is stored.
                Dim sValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                With accessor.prev.result.Obj
                    .TextFileFixedColumnWidths = sValue
                End With
                ' After a set, the chain's result stays the query table itself rather than the
                ' assigned value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else '= .name
                With accessor.prev.result.Obj
                    Dim value = .TextFileFixedColumnWidths()
                    ' In the read form, the current setting is wrapped as an object result, which
                    ' matches ResultTypeIds.
                    accessor.result = ObjectType.Result(value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class
#End Region
End Class
