' Reads or writes the TwoInitialCapitals flag of an autocorrect object from script. The single
' action declares no parameters, and Execute treats the element as a property. It checks whether
' the accessor is assigning a value and then either sets the flag or reads it back as a Boolean
' result. CanHandle restricts the element to chains whose previous result has the autocorrect type
' id.
Imports System.ComponentModel.Composition
Imports System.ComponentModel
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class TwoInitialCapitalsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' No parameters are added, since the value for an assignment comes from accessor.value rather
    ''' than from positional params.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_autocorrect_twoinitialcapitals(ResolverActionAttributes.None)
        _actions.Add(a1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TwoInitialCapitals"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAutoCorrectType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.twoinitialcapitals"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "twoinitialcapitals"
        End Get
    End Property
    Public Class action_autocorrect_twoinitialcapitals
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("autocorrect", attributes, ExcelAutoCorrectType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAutoCorrectType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' On the assignment path, the previous result becomes this element's result, so the chain
        ''' keeps pointing at the autocorrect object rather than the assigned value. The read path
        ''' instead wraps the current flag with BooleanType.Result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue() Then
                ' The Boolean value is passed through UndoubleQuotes into a String, and that
                ' String is then assigned through a late-bound property set on the next lines.
                Dim val_TwoInitialCapitals As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj As Object = accessor.prev.result.Obj()
                obj.TwoInitialCapitals = val_TwoInitialCapitals
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj()
                ' Late-bound read of the property on the previous object; the value is wrapped as
                ' Boolean without any conversion here.
                Dim r = obj.TwoInitialCapitals
                accessor.result = BooleanType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
