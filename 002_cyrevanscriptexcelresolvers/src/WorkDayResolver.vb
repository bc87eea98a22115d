' Exposes Excel's WorkDay worksheet function to the script resolver chain. The single nested
' action runs when the previous element in an accessor chain resolved to a worksheet-function
' object. It calls WorkDay on that object and wraps the return value as a double result. The class
' is exported through MEF as an IElementResolver. InitializeMetadata registers the action and its
' declared parameters; at run time CanHandle checks the previous result's type id, and Execute
' picks the two- or three-argument call from the parameter count.
Imports System.ComponentModel.Composition
Imports System.Windows.Automation
Imports cyrevan.script.common
''' <summary>Represents the WorkDay Resolver.<para/></summary>
<Export(GetType(IElementResolver))>
Public Class WorkDayResolver
    Inherits AbstractExcelResolver

    ''' <summary>Defines the metadata for the WorkDay Resolver.<para/></summary>
    Protected Overrides Sub InitializeMetadata()
        '[Action] worksheetfunction, workday(SerialDate As Variant, [[Days], HolidaysArray])
        Dim wsf_worKday = New action_worksheetfunction_workday(0)
        ' Three parameters are declared, but Execute also accepts a call that supplies only the
        ' first two.
        Dim aw_arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        wsf_worKday.Add(aw_arg1)
        Dim aw_arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        wsf_worKday.Add(aw_arg2)
        Dim aw_arg3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        wsf_worKday.Add(aw_arg3)
        _actions.Add(wsf_worKday)
    End Sub

    ''' <summary>Gets the name of the WorkDay  Resolver.<para/></summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "WorkDay"
        End Get
    End Property

    ''' <summary>Gets the type of the subjects of the WorkDay  Resolver.<para/></summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' This is the same id that the nested action passes to its base constructor and tests
            ' in CanHandle.
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>Gets the type of the results of the WorkDay  Resolver.<para/></summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>Gets the unique identifier of this type.<para/></summary>
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            ' Shadows hides any base Id, so WorkDayResolver.Id yields this string, and TypeId
            ' returns the same value from an instance.
            Return "excel.workday"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "workday"
        End Get
    End Property

    ''' <summary>Represents the WorkDay  Application Resolver Action.<para/></summary>
    Public Class action_worksheetfunction_workday
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous element's type id is checked here; Execute deals with the
            ' parameter count.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The two-parameter form is tested first. If the accessor reports neither two nor
            ' three parameters, both branches are skipped, resolved is left untouched, and
            ' accessor.result is returned as it already was.
            If accessor.Has2Params Then
                Dim obj = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' The call is made late-bound on the object held by the previous result, with
                ' parameters parsed by ScriptUtils.ParseAccessorParam. No handler surrounds it, so
                ' any exception from WorkDay leaves Execute.
                Dim result = obj.WorkDay(arg1, arg2)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' The third parsed parameter is passed straight through as the third WorkDay
                ' argument.
                Dim result = obj.WorkDay(arg1, arg2, arg3)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
