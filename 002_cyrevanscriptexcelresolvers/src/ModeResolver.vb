' Declares an Excel script resolver for the worksheet-function mode call and exports it through
' MEF as an IElementResolver, so a composition container can discover it. InitializeMetadata
' builds one action, attaches thirty parameters to it and stores it in the inherited _actions
' collection. The read-only properties give the resolver's name, identifier, image key, subject
' type and result type. The nested action class picks calls by the type of the element before it.
' The subject and result types set in the properties and in the action's constructor agree and
' should be changed together.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))>
Partial Public Class ModeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Builds the resolver's only action, matching the worksheetfunction.mode(Arg1, ..., Arg30)
    ''' form in the comment below. Each parameter is built with the same ObjectType.Id and False
    ''' arguments and differs only in its name.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Actions
        ' --------------------------------------------------------------------------
        ' worksheetfunction.mode(Arg1, Arg2, Arg3,..., Arg30)
        Dim action_worksheetfunction_mode As New action_worksheetfunction_mode(ResolverActionAttributes.None)

        ' Parameters
        ' -----------------------------------------------------------------------------
        Dim worksheetfunction_mode_Arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        ' Parameters are attached in numeric order, Arg1 through Arg30, so the action's parameter
        ' list follows the naming sequence. A new parameter can be added the same way before the
        ' action is registered below.
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg1)
        Dim worksheetfunction_mode_Arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg2)
        Dim worksheetfunction_mode_Arg3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg3)
        Dim worksheetfunction_mode_Arg4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg4)
        Dim worksheetfunction_mode_Arg5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg5)
        Dim worksheetfunction_mode_Arg6 As New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg6)
        Dim worksheetfunction_mode_Arg7 As New ElementResolverParameter("Arg7", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg7)
        Dim worksheetfunction_mode_Arg8 As New ElementResolverParameter("Arg8", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg8)
        Dim worksheetfunction_mode_Arg9 As New ElementResolverParameter("Arg9", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg9)
        Dim worksheetfunction_mode_Arg10 As New ElementResolverParameter("Arg10", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg10)
        Dim worksheetfunction_mode_Arg11 As New ElementResolverParameter("Arg11", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg11)
        Dim worksheetfunction_mode_Arg12 As New ElementResolverParameter("Arg12", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg12)
        Dim worksheetfunction_mode_Arg13 As New ElementResolverParameter("Arg13", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg13)
        Dim worksheetfunction_mode_Arg14 As New ElementResolverParameter("Arg14", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg14)
        Dim worksheetfunction_mode_Arg15 As New ElementResolverParameter("Arg15", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg15)
        Dim worksheetfunction_mode_Arg16 As New ElementResolverParameter("Arg16", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg16)
        Dim worksheetfunction_mode_Arg17 As New ElementResolverParameter("Arg17", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg17)
        Dim worksheetfunction_mode_Arg18 As New ElementResolverParameter("Arg18", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg18)
        Dim worksheetfunction_mode_Arg19 As New ElementResolverParameter("Arg19", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg19)
        Dim worksheetfunction_mode_Arg20 As New ElementResolverParameter("Arg20", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg20)
        Dim worksheetfunction_mode_Arg21 As New ElementResolverParameter("Arg21", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg21)
        Dim worksheetfunction_mode_Arg22 As New ElementResolverParameter("Arg22", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg22)
        Dim worksheetfunction_mode_Arg23 As New ElementResolverParameter("Arg23", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg23)
        Dim worksheetfunction_mode_Arg24 As New ElementResolverParameter("Arg24", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg24)
        Dim worksheetfunction_mode_Arg25 As New ElementResolverParameter("Arg25", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg25)
        Dim worksheetfunction_mode_Arg26 As New ElementResolverParameter("Arg26", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg26)
        Dim worksheetfunction_mode_Arg27 As New ElementResolverParameter("Arg27", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg27)
        Dim worksheetfunction_mode_Arg28 As New ElementResolverParameter("Arg28", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg28)
        Dim worksheetfunction_mode_Arg29 As New ElementResolverParameter("Arg29", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg29)
        Dim worksheetfunction_mode_Arg30 As New ElementResolverParameter("Arg30", ObjectType.Id, False)
        action_worksheetfunction_mode.Add(worksheetfunction_mode_Arg30)

        ' The action is registered only after all thirty parameters are attached. It is the only
        ' entry this method adds to _actions.
        Me._actions.Add(action_worksheetfunction_mode)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Display name of the resolver. The lookup key is the separate Id value below.
            Return "Mode"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Subject type of the resolver. It is the same worksheet-function type id passed to
            ' the action's constructor and tested in CanHandle, so all three must change together.
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Result type of the resolver. It matches the DoubleType.Id that the action's
            ' constructor declares as its result type.
            Return cyrevan.script.common.DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Shared identifier, readable without an instance. TypeId returns this value, so the
            ' instance and shared identifiers cannot drift apart.
            Return "excel.mode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Delegates to the shared Id, so this always returns "excel.mode".
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Key that selects this resolver's image, kept separate from Name and Id.
            Return "mode"
        End Get
    End Property

    Partial Public Class action_worksheetfunction_mode
        Inherits ElementResolverAction

        ''' <summary>
        ''' Every instance gets the same action name, subject type and result type. Only the
        ''' attributes vary; the resolver passes ResolverActionAttributes.None.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' "worksheetfunction" is the action name given to the base class, together with the
            ' worksheet-function subject type and the double result type.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Decides by one test and ignores resolver, scope and context: it reads
        ''' accessor.prev.result.TypeId. Both accessor.prev and its result must therefore be set
        ''' before this is called. For example, when the element before this one resolved to the
        ''' worksheet-function type, the check matches and the action applies.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            'tell whether the specified accessor can be handled by the resolver
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                ' The previous element's result type equals the subject type this resolver
                ' declares, so the action accepts the accessor.
                Return True
            Else
                ' Any other previous result type, such as a double, is declined here, so this
                ' action will not handle that call.
                Return False
            End If
        End Function

    End Class

End Class
