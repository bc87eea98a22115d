' Exposes the worksheet-function Roman call as a script element that returns a string.
' InitializeMetadata describes two parameters, Arg1 as a double and Arg2 as an object. Execute
' forwards either one or two parsed arguments to the subject, depending on how many the accessor
' carries. It wraps the returned value as a StringType result. There is no assignment path; the
' element is only evaluated.
Imports System
Imports System.ComponentModel.Composition
Imports Microsoft.VisualBasic
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class RomanResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' WorksheetFunction.Roman (Type: String)
        Dim action_worksheetfunction_roman As New action_worksheetfunction_roman(Nothing)

        ' The parameters are added in call order, Arg1 then Arg2. Both are built with False as
        ' their third argument, and both must be added before the action joins _actions.
        Dim parameter_action_worksheetfunction_roman_0 As New ElementResolverParameter("Arg1", DoubleType.ID, False)
        action_worksheetfunction_roman.Add(parameter_action_worksheetfunction_roman_0)
        Dim parameter_action_worksheetfunction_roman_1 As New ElementResolverParameter("Arg2", ObjectType.ID, False)
        action_worksheetfunction_roman.Add(parameter_action_worksheetfunction_roman_1)
        _actions.Add(action_worksheetfunction_roman)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Roman"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return _
                ExcelWorksheetFunctionType.ID
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return _
                StringType.ID
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.roman"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "roman"
        End Get
    End Property

    Public Class action_worksheetfunction_roman
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.ID, StringType.ID)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope, context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.ID Then
                Return True
            Else
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope, context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' These are declared As Object, so the Roman call on subject is bound at run time
            ' against whatever object the previous step produced.
            Dim subject, parameter1, parameter2, [property] As Object
            ' Has1Params is tested first. A call with one argument invokes Roman(parameter1), and
            ' a call with two invokes Roman(parameter1, parameter2). Each argument is first
            ' converted by ScriptUtils.ParseAccessorParam.
            If accessor.Has1Params Then
                subject = accessor.prev.result.Obj
                parameter1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                [property] = subject.Roman(parameter1)
                accessor.result = StringType.Result(CStr([property]))
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                subject = accessor.prev.result.Obj
                parameter1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                parameter2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                [property] = subject.Roman(parameter1, parameter2)
                accessor.result = StringType.Result(CStr([property]))
                accessor.resolved = True
            End If
            ' If neither branch matches, accessor.resolved is not set here and accessor.result is
            ' returned as it already stood.
            Return accessor.result
        End Function

    End Class

End Class
