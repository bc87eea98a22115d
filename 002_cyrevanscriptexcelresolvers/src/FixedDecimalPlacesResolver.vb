' Lets scripts read or assign FixedDecimalPlaces on an application object, exported through MEF as
' an IElementResolver. InitializeMetadata registers one parameterless action. CanHandle accepts it
' only when the previous step's result carries the application type id. Execute either sets the
' property from the accessor's integer value or reads it back as an integer result. A set returns
' the application result itself, so further steps keep working on the application object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FixedDecimalPlacesResolver : Inherits AbstractExcelResolver
#Region " ============================== Action Classes ============================== "
    Public Class action_application_fixeddecimalplaces
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is checked, so page-setup or chart-group results
            ' are refused here.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The integer form of the assigned value passes through UndoubleQuotes into a
                ' String, and the late-bound set leaves conversion to the property at run time.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim x As Object = accessor.prev.result.Obj
                x.FixedDecimalPlaces = v
                ' The chain continues from the application object after a set, not from the number
                ' just written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim x As Object = accessor.prev.result.Obj
                Dim _r As Object = x.FixedDecimalPlaces
                ' The property value is read late-bound as Object and tagged with the integer type
                ' id by IntegerType.Result.
                accessor.result = IntegerType.Result(_r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
#End Region
    Protected Overrides Sub InitializeMetadata()
        ' No parameters are added, since the same argument-less property serves both the get and
        ' the set path.
        Dim a0 As New action_application_fixeddecimalplaces(Nothing)
        _actions.Add(a0)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "FixedDecimalPlaces"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return Excel.ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.fixeddecimalplaces"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId reports the shared Id, keeping the type-level and instance-level identifiers
            ' the same.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fixeddecimalplaces"
        End Get
    End Property
End Class
