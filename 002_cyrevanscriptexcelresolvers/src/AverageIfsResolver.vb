' Declares a MEF-exported IElementResolver named "AverageIfs" that works on a worksheet-function
' value and yields a double. InitializeMetadata builds a single action with a fixed list of 29
' positional parameters and registers it in the inherited _actions collection. The read-only
' properties report the resolver's name, subject and result type ids, identifier and image key.
' The nested action class decides whether it applies by checking only the type of the preceding
' result in the accessor chain.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Partial Public Class AverageIfsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Builds the resolver's only action and its parameter list; the Add calls define the order in
    ''' which Arg1 to Arg29 are declared.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The action is created with no attributes, so Nothing is passed on to the base
        ' constructor together with "worksheetfunction" and the subject and result type ids.
        Dim action_worksheetfunction_averageifs_1 = New action_worksheetfunction_averageifs(Nothing)
        ' The first two parameters are typed as Excel ranges, and each of the 29 parameters passes
        ' False as its third argument.
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg1", ExcelRangeType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg2", ExcelRangeType.Id, False))
        ' Arg3 through Arg29 are typed as ObjectType, which is 27 parameters, giving 29 in total
        ' with the two range parameters.
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg3", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg4", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg5", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg6", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg7", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg8", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg9", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg10", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg11", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg12", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg13", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg14", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg15", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg16", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg17", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg18", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg19", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg20", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg21", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg22", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg23", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg24", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg25", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg26", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg27", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg28", ObjectType.Id, False))
        action_worksheetfunction_averageifs_1.Add(New ElementResolverParameter("Arg29", ObjectType.Id, False))
        ' The action is registered only after all parameters have been added, and this is the only
        ' action this resolver adds to the inherited collection.
        _actions.Add(action_worksheetfunction_averageifs_1)
    End Sub
#Region "Properties"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AverageIfs"
        End Get
    End Property

    ''' <summary>
    ''' Must match the subject type id passed by the action's constructor, or the resolver and its
    ''' action describe different subjects.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Must match the result type id passed by the action's constructor, for the same reason.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId returns this same value for
    ''' instances.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.averageifs"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "averageifs"
        End Get
    End Property
#End Region

#Region "Actions"
    Partial Public Class action_worksheetfunction_averageifs
        Inherits ElementResolverAction


        ''' <summary>
        ''' Fixes the action's subject to the worksheet-function type and its result to the double
        ''' type, whatever attributes are given.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub


        ''' <summary>
        ''' The resolver, scope and context arguments are not used; the decision depends only on the
        ''' accessor.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Requires accessor.prev and its result to be set. For example, a previous result
            ' typed as a worksheet function returns True, while any other type id returns False.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
#End Region
End Class
