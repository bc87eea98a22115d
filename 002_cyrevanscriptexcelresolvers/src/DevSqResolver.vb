' Exports, through MEF as an IElementResolver, a resolver named DevSq that lets script code apply
' one action to a value of the Excel worksheet function type and get a double back.
' InitializeMetadata builds that single action with thirty parameters and appends it to the
' inherited _actions list. The nested action class decides at resolution time whether it applies
' by checking the type of the preceding element's result. The read-only properties report the
' name, the subject and result type ids, the type id and the image key that the base class and the
' host read.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.com.interop.resolvers
Imports cyrevan.script.lang

<Export(GetType(IElementResolver))> _
Partial Public Class DevSqResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheetfunction_devsq
        Inherits ElementResolverAction

        ''' <summary>
        ''' Creates the action under the name "worksheetfunction" with ExcelWorksheetFunctionType as
        ''' its subject and DoubleType as its result.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These two type ids mirror SubjectTypeIds and ResultTypeIds further down, so a change
            ' to one pair has to be matched in the other.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Applies only when the element just before this one in the accessor chain produced a
        ''' worksheet function value; the resolver, scope and context arguments are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' For example, a previous result whose TypeId equals ExcelWorksheetFunctionType.Id
            ' gives True, while one carrying DoubleType.Id falls through to False.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class

    ''' <summary>
    ''' Builds the resolver's only action and its argument list, then registers it on the shared
    ''' _actions collection.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' The action is built with no special attributes.
        Dim devsqAction = New action_worksheetfunction_devsq(ResolverActionAttributes.None)
        ' Every parameter from Arg1 to Arg30 is declared with ObjectType, so any value type is
        ' accepted at the declaration level, and each passes False as the third constructor
        ' argument.
        Dim action_worksheetfunction_devsq_Arg1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        ' Parameters are added in ascending order, Arg1 first, so the sequence held by the action
        ' follows the numbering of these calls.
        devsqAction.Add(action_worksheetfunction_devsq_Arg1)
        Dim action_worksheetfunction_devsq_Arg2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg2)
        Dim action_worksheetfunction_devsq_Arg3 = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg3)
        Dim action_worksheetfunction_devsq_Arg4 = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg4)
        Dim action_worksheetfunction_devsq_Arg5 = New ElementResolverParameter("Arg5", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg5)
        Dim action_worksheetfunction_devsq_Arg6 = New ElementResolverParameter("Arg6", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg6)
        Dim action_worksheetfunction_devsq_Arg7 = New ElementResolverParameter("Arg7", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg7)
        Dim action_worksheetfunction_devsq_Arg8 = New ElementResolverParameter("Arg8", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg8)
        Dim action_worksheetfunction_devsq_Arg9 = New ElementResolverParameter("Arg9", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg9)
        Dim action_worksheetfunction_devsq_Arg10 = New ElementResolverParameter("Arg10", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg10)
        Dim action_worksheetfunction_devsq_Arg11 = New ElementResolverParameter("Arg11", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg11)
        Dim action_worksheetfunction_devsq_Arg12 = New ElementResolverParameter("Arg12", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg12)
        Dim action_worksheetfunction_devsq_Arg13 = New ElementResolverParameter("Arg13", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg13)
        Dim action_worksheetfunction_devsq_Arg14 = New ElementResolverParameter("Arg14", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg14)
        Dim action_worksheetfunction_devsq_Arg15 = New ElementResolverParameter("Arg15", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg15)
        Dim action_worksheetfunction_devsq_Arg16 = New ElementResolverParameter("Arg16", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg16)
        Dim action_worksheetfunction_devsq_Arg17 = New ElementResolverParameter("Arg17", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg17)
        Dim action_worksheetfunction_devsq_Arg18 = New ElementResolverParameter("Arg18", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg18)
        Dim action_worksheetfunction_devsq_Arg19 = New ElementResolverParameter("Arg19", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg19)
        Dim action_worksheetfunction_devsq_Arg20 = New ElementResolverParameter("Arg20", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg20)
        Dim action_worksheetfunction_devsq_Arg21 = New ElementResolverParameter("Arg21", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg21)
        Dim action_worksheetfunction_devsq_Arg22 = New ElementResolverParameter("Arg22", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg22)
        Dim action_worksheetfunction_devsq_Arg23 = New ElementResolverParameter("Arg23", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg23)
        Dim action_worksheetfunction_devsq_Arg24 = New ElementResolverParameter("Arg24", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg24)
        Dim action_worksheetfunction_devsq_Arg25 = New ElementResolverParameter("Arg25", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg25)
        Dim action_worksheetfunction_devsq_Arg26 = New ElementResolverParameter("Arg26", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg26)
        Dim action_worksheetfunction_devsq_Arg27 = New ElementResolverParameter("Arg27", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg27)
        Dim action_worksheetfunction_devsq_Arg28 = New ElementResolverParameter("Arg28", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg28)
        Dim action_worksheetfunction_devsq_Arg29 = New ElementResolverParameter("Arg29", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg29)
        Dim action_worksheetfunction_devsq_Arg30 = New ElementResolverParameter("Arg30", ObjectType.Id, False)
        devsqAction.Add(action_worksheetfunction_devsq_Arg30)
        ' The action is registered only after all thirty parameters have been attached to it.
        Me._actions.Add(devsqAction)

    End Sub

    ''' <summary>
    ''' Display name of the resolver.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "DevSq"
        End Get
    End Property

    ''' <summary>
    ''' Subject type id the resolver as a whole declares; it matches the subject id given to the
    ''' nested action's constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Declares a double result, matching the result id passed to the action.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; Overloads lets this shared member sit
    ''' alongside the inherited members named Id.
    ''' </summary>
    Public Shared Overloads ReadOnly Property Id As String
        Get
            Return "excel.devsq"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so an instance lookup and a static lookup give the same "excel.devsq"
    ''' value.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Key used to look up the image for this resolver.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "devsq"
        End Get
    End Property

End Class
