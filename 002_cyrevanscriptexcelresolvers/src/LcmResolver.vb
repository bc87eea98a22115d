' LcmResolver is exported through MEF as an IElementResolver and adds one script action for the
' worksheet function Lcm, whose result is typed as a double. InitializeMetadata builds that
' action, gives it thirty parameters and adds it to the inherited _actions collection. For each
' call, the action's CanHandle decides whether it applies by checking the result type of the
' element before it. The read-only properties return this resolver's name, its subject and result
' type ids, its type id and its image key.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Partial Public Class LcmResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Parameters are added in order from Arg1 to Arg30, so each one's position in the list matches
    ''' its number. Each is typed ObjectType.Id and passes False as its third argument.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim o As New action_worksheetfunction_lcm(ResolverActionAttributes.None)
        o.add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg2", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg3", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg4", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg5", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg6", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg7", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg8", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg9", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg10", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg11", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg12", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg13", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg14", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg15", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg16", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg17", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg18", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg19", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg20", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg21", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg22", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg23", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg24", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg25", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg26", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg27", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg28", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg29", ObjectType.Id, False))
        o.add(New ElementResolverParameter("Arg30", ObjectType.Id, False))
        ' The action is added only after all thirty parameters are in place.
        _actions.Add(o)
    End Sub

    Partial Public Class action_worksheetfunction_lcm
        Inherits ElementResolverAction
        ' .worksheetfunction.lcm(arg1, arg2, ...)
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The two type ids passed here are the same ones the outer class returns from
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when the preceding element resolved to ExcelWorksheetFunctionType.Id,
        ''' as ".worksheetfunction" does in ".worksheetfunction.lcm(...)". The resolver, scope and
        ''' context arguments are not read.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Lcm"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so callers can read it without an instance; TypeId returns the same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.lcm"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "lcm"
        End Get
    End Property

End Class
