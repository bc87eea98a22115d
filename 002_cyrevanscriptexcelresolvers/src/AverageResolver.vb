' Defines an "Average" element resolver, exported through MEF under the IElementResolver contract,
' that works on an Excel worksheet-function subject and yields a double. InitializeMetadata builds
' one action named "worksheetfunction" that carries thirty parameters of ObjectType.Id and stores
' it in the inherited _actions collection. The nested action class accepts an accessor only when
' the previous step's result type id equals the Excel worksheet-function type id. The remaining
' properties return fixed strings, and TypeId reuses the shared Id so both report the same
' identifier.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Partial Public Class AverageResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Builds this resolver's only action. Arg1 through Arg30 are created with identical settings
    ''' and added in numeric order, followed by a single registration in _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' The action is created with no special attributes. Its name and its subject and result
        ' types are fixed in its own constructor.
        Dim action_worksheetfunction_average As New action_worksheetfunction_average(ResolverActionAttributes.None)
        ' Every parameter is built the same way: its name, ObjectType.Id as the type, and False as
        ' the third argument. Only the number in the name changes.
        Dim Arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg1)

        Dim Arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg2)
        Dim Arg3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg3)
        Dim Arg4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg4)
        Dim Arg5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg5)
        Dim Arg6 As New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg6)
        Dim Arg7 As New ElementResolverParameter("Arg7", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg7)
        Dim Arg8 As New ElementResolverParameter("Arg8", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg8)
        Dim Arg9 As New ElementResolverParameter("Arg9", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg9)
        Dim Arg10 As New ElementResolverParameter("Arg10", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg10)
        Dim Arg11 As New ElementResolverParameter("Arg11", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg11)
        Dim Arg12 As New ElementResolverParameter("Arg12", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg12)
        Dim Arg13 As New ElementResolverParameter("Arg13", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg13)
        Dim Arg14 As New ElementResolverParameter("Arg14", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg14)
        Dim Arg15 As New ElementResolverParameter("Arg15", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg15)
        Dim Arg16 As New ElementResolverParameter("Arg16", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg16)
        Dim Arg17 As New ElementResolverParameter("Arg17", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg17)
        Dim Arg18 As New ElementResolverParameter("Arg18", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg18)
        Dim Arg19 As New ElementResolverParameter("Arg19", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg19)
        Dim Arg20 As New ElementResolverParameter("Arg20", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg20)
        Dim Arg21 As New ElementResolverParameter("Arg21", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg21)
        Dim Arg22 As New ElementResolverParameter("Arg22", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg22)
        Dim Arg23 As New ElementResolverParameter("Arg23", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg23)
        Dim Arg24 As New ElementResolverParameter("Arg24", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg24)
        Dim Arg25 As New ElementResolverParameter("Arg25", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg25)
        Dim Arg26 As New ElementResolverParameter("Arg26", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg26)
        Dim Arg27 As New ElementResolverParameter("Arg27", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg27)
        Dim Arg28 As New ElementResolverParameter("Arg28", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg28)
        Dim Arg29 As New ElementResolverParameter("Arg29", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg29)
        Dim Arg30 As New ElementResolverParameter("Arg30", ObjectType.Id, False)
        action_worksheetfunction_average.Add(Arg30)
        ' The action is registered only after all thirty parameters have been attached. Without
        ' this call, the resolver would expose no action from this method.
        _actions.Add(action_worksheetfunction_average)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Average"
        End Get
    End Property

    ''' <summary>
    ''' Returns one type id as a plain string, the worksheet-function type that this resolver works
    ''' on.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return excel.ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Matches the result type id that the nested action passes to its base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Being shared, this id can be read without an instance. TypeId returns it, so the two values
    ''' cannot drift apart.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.average"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Returns the key "average". It is a fixed string, not a path or resource name.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "average"
        End Get
    End Property

    Partial Public Class action_worksheetfunction_average
        Inherits ElementResolverAction

        ''' <summary>
        ''' Fixes the action's name, "worksheetfunction", along with its subject type and DoubleType
        ''' result. Only the attributes come from the caller.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Ignores resolver, scope and context. The decision depends only on the result type of the
        ''' accessor's previous step. For example, a previous result typed as a double fails the
        ''' comparison, so the call returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As script.common.IElementResolver, ByVal scope As script.common.Scope, ByVal context As script.common.ElementContext, ByVal accessor As script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = excel.ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
End Class
