' Exports a resolver named "GeoMean" through MEF as an IElementResolver. It maps an Excel
' worksheet-function subject to a double result. InitializeMetadata builds one nested action,
' gives it thirty numbered parameters, and stores it in the inherited _actions collection. The
' nested action accepts an element only when the previous element in the accessor chain produced a
' worksheet-function result. So this resolver can apply only directly after such an element. The
' shared Id and the instance TypeId return the same key, and the other properties supply the
' display name, type ids and image key.
Imports cyrevan.script
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Partial Public Class GeoMeanResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Builds the resolver's single action. Parameters are added in numeric order, Arg1 through
    ''' Arg30, so a parameter's position in the action matches its suffix. Any change to the count
    ''' must keep the names and the order in step.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_worksheetfunction_geomean(ResolverActionAttributes.None)
        ' Each parameter uses the Id object type and the same False flag. The one local variable
        ' is reassigned after every Add, so each call receives a new instance rather than a shared
        ' one.
        Dim parameter = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg7", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg8", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg9", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg10", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg11", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg12", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg13", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg14", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg15", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg16", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg17", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg18", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg19", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg20", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg21", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg22", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg23", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg24", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg25", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg26", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg27", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg28", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg29", ObjectType.Id, False)
        action.Add(parameter)
        parameter = New ElementResolverParameter("Arg30", ObjectType.Id, False)
        action.Add(parameter)
        ' The action joins _actions only here, after all thirty parameters are attached.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "GeoMean"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared, so the key can be read without an instance. TypeId returns this same value, so the
    ''' two cannot diverge.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.geomean"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Key under which the resolver's image is looked up.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "geomean"
        End Get
    End Property

    Partial Public Class action_worksheetfunction_geomean
        Inherits ElementResolverAction

        ''' <summary>
        ''' The subject and result type ids passed here match the resolver's SubjectTypeIds and
        ''' ResultTypeIds, and the action is named "worksheetfunction".
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        ''' <summary>
        ''' The decision rests only on the previous accessor's result type; resolver, scope and
        ''' context are not consulted. The code reads accessor.prev and its result without a check,
        ''' so both must be set when this is called. For example, a previous result typed as double
        ''' returns False, while one typed as ExcelWorksheetFunctionType returns True.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function
    End Class
End Class
