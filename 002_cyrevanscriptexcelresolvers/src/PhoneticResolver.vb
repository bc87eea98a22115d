' Resolves the Phonetic member for the script engine in two forms. On a range subject it reads
' Range.Phonetic and yields an ExcelPhoneticType result. On a worksheet-function subject it calls
' WorksheetFunction.Phonetic with one argument and yields a plain string. InitializeMetadata
' registers both actions in _actions. Each action's CanHandle accepts only its own subject type id
' on the previous accessor's result, and Execute reads that result's object, makes a late-bound
' call, stores the wrapped value in accessor.result and marks the accessor resolved. The MEF
' Export attribute lets a composition container discover the class as an IElementResolver.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class PhoneticResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

#Region "actions"

        ' Range.Phonetic
        Dim action_range_phonetic As New action_range_phonetic(0)
        _actions.Add(action_range_phonetic)

        ' WorksheetFunction.Phonetic
        Dim action_worksheetfunction_phonetic As New action_worksheetfunction_phonetic(0)
        ' Arg1 is declared with the range type id, but Execute never reads it by name. It takes
        ' the value from accessor.param1 instead, so the declared parameter and param1 must
        ' describe the same argument.
        action_worksheetfunction_phonetic.Add(New ElementResolverParameter("Arg1", ExcelRangeType.Id, False))
        _actions.Add(action_worksheetfunction_phonetic)

#End Region ' actions

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Phonetic"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-joined subject ids, one per registered action: range first, then worksheet
            ' function.
            Return ExcelRangeType.Id & "," & ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Listed in the same order as the subjects: a range gives ExcelPhoneticType and a
            ' worksheet function gives a plain string.
            Return ExcelPhoneticType.Id & "," & StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.phonetic"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "phonetic"
        End Get
    End Property

#Region "actions"

    Public Class action_range_phonetic
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelPhoneticType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Picks this action only when the preceding element evaluated to an Excel range, and
            ' accessor.prev and its result must already be set.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Member access on Object is late bound, so an object without a Phonetic member fails
            ' only at run time, not at compile time.
            Dim range As Object = accessor.prev.result.Obj
            ' params, actions
            Dim pv As Object = range.Phonetic
            ' mapping
            accessor.result = ExcelPhoneticType.Result(pv)
            ' If the late-bound call or the wrapping throws, this line is not reached and resolved
            ' keeps whatever value it had before.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_worksheetfunction_phonetic
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The argument comes from accessor.param1 through ScriptUtils.ParseAccessorParam
            ' before the late-bound WorksheetFunction.Phonetic call, and the value returned is
            ' wrapped as a string rather than as a phonetic object.
            Dim worksheetfunction As Object = accessor.prev.result.Obj
            ' params, actions
            Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim pv As Object = worksheetfunction.Phonetic(arg1)
            ' mapping
            accessor.result = StringType.Result(pv)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region ' actions

End Class
