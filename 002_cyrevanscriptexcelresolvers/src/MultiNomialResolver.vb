' Registers a resolver, exported through MEF as an IElementResolver, that offers one
' worksheet-function action named "multinomial" with thirty object-typed parameters and a double
' result. The nested action class decides whether it applies by checking the type of the previous
' accessor's result. InitializeMetadata builds the single action, attaches its parameters in
' numeric order and adds it to the inherited _actions list. The remaining properties report the
' resolver's name, subject and result type ids, its shared id and its image key.
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices.Marshal
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Partial Public Class MultiNomialResolver
    Inherits AbstractExcelResolver

#Region "actions"

    Partial Public Class action_worksheetfunction_multinomial
        Inherits ElementResolverAction

        ''' <summary>
        ''' The base receives the fixed action name "worksheetfunction", the worksheet-function type
        ''' as subject and the double type as result, while the attributes are passed through
        ''' unchanged.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' The resolver, scope and context arguments are not consulted, so the decision rests on
        ''' the accessor chain alone.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action is accepted only when the preceding step produced a worksheet-function
            ' value, for example an expression whose prior result has
            ' ExcelWorksheetFunctionType.Id; any other prior type returns False.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

    End Class

#End Region

    ''' <summary>
    ''' Runs the metadata setup for this resolver, and the single action built here is the only one
    ''' it adds to _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim multinomialAction As action_worksheetfunction_multinomial = New action_worksheetfunction_multinomial(ResolverActionAttributes.None)
        ' Every parameter is built the same way, named ArgN, typed ObjectType.Id and given the
        ' same False flag, so only the name and position differ.
        Dim p1 As IElementResolverParameter = New ElementResolverParameter("Arg1", ObjectType.Id, False)

        ' Adds follow the numbering, so Arg1 is first and Arg30 last, and inserting or removing
        ' one means keeping that sequence and its names in step.
        multinomialAction.Add(p1)
        Dim p2 As IElementResolverParameter = New ElementResolverParameter("Arg2", ObjectType.Id, False)

        multinomialAction.Add(p2)
        Dim p3 As IElementResolverParameter = New ElementResolverParameter("Arg3", ObjectType.Id, False)

        multinomialAction.Add(p3)
        Dim p4 As IElementResolverParameter = New ElementResolverParameter("Arg4", ObjectType.Id, False)

        multinomialAction.Add(p4)
        Dim p5 As IElementResolverParameter = New ElementResolverParameter("Arg5", ObjectType.Id, False)

        multinomialAction.Add(p5)
        Dim p6 As IElementResolverParameter = New ElementResolverParameter("Arg6", ObjectType.Id, False)

        multinomialAction.Add(p6)
        Dim p7 As IElementResolverParameter = New ElementResolverParameter("Arg7", ObjectType.Id, False)

        multinomialAction.Add(p7)
        Dim p8 As IElementResolverParameter = New ElementResolverParameter("Arg8", ObjectType.Id, False)

        multinomialAction.Add(p8)
        Dim p9 As IElementResolverParameter = New ElementResolverParameter("Arg9", ObjectType.Id, False)

        multinomialAction.Add(p9)
        Dim p10 As IElementResolverParameter = New ElementResolverParameter("Arg10", ObjectType.Id, False)

        multinomialAction.Add(p10)
        Dim p11 As IElementResolverParameter = New ElementResolverParameter("Arg11", ObjectType.Id, False)

        multinomialAction.Add(p11)
        Dim p12 As IElementResolverParameter = New ElementResolverParameter("Arg12", ObjectType.Id, False)

        multinomialAction.Add(p12)
        Dim p13 As IElementResolverParameter = New ElementResolverParameter("Arg13", ObjectType.Id, False)

        multinomialAction.Add(p13)
        Dim p14 As IElementResolverParameter = New ElementResolverParameter("Arg14", ObjectType.Id, False)

        multinomialAction.Add(p14)
        Dim p15 As IElementResolverParameter = New ElementResolverParameter("Arg15", ObjectType.Id, False)

        multinomialAction.Add(p15)
        Dim p16 As IElementResolverParameter = New ElementResolverParameter("Arg16", ObjectType.Id, False)

        multinomialAction.Add(p16)
        Dim p17 As IElementResolverParameter = New ElementResolverParameter("Arg17", ObjectType.Id, False)

        multinomialAction.Add(p17)
        Dim p18 As IElementResolverParameter = New ElementResolverParameter("Arg18", ObjectType.Id, False)

        multinomialAction.Add(p18)
        Dim p19 As IElementResolverParameter = New ElementResolverParameter("Arg19", ObjectType.Id, False)

        multinomialAction.Add(p19)
        Dim p20 As IElementResolverParameter = New ElementResolverParameter("Arg20", ObjectType.Id, False)

        multinomialAction.Add(p20)
        Dim p21 As IElementResolverParameter = New ElementResolverParameter("Arg21", ObjectType.Id, False)

        multinomialAction.Add(p21)
        Dim p22 As IElementResolverParameter = New ElementResolverParameter("Arg22", ObjectType.Id, False)

        multinomialAction.Add(p22)
        Dim p23 As IElementResolverParameter = New ElementResolverParameter("Arg23", ObjectType.Id, False)

        multinomialAction.Add(p23)
        Dim p24 As IElementResolverParameter = New ElementResolverParameter("Arg24", ObjectType.Id, False)

        multinomialAction.Add(p24)
        Dim p25 As IElementResolverParameter = New ElementResolverParameter("Arg25", ObjectType.Id, False)

        multinomialAction.Add(p25)
        Dim p26 As IElementResolverParameter = New ElementResolverParameter("Arg26", ObjectType.Id, False)

        multinomialAction.Add(p26)
        Dim p27 As IElementResolverParameter = New ElementResolverParameter("Arg27", ObjectType.Id, False)

        multinomialAction.Add(p27)
        Dim p28 As IElementResolverParameter = New ElementResolverParameter("Arg28", ObjectType.Id, False)

        multinomialAction.Add(p28)
        Dim p29 As IElementResolverParameter = New ElementResolverParameter("Arg29", ObjectType.Id, False)

        multinomialAction.Add(p29)
        Dim p30 As IElementResolverParameter = New ElementResolverParameter("Arg30", ObjectType.Id, False)

        ' Arg30 is the last parameter, which caps the action at thirty arguments.
        multinomialAction.Add(p30)

        ' The action is registered only after all its parameters are attached, so it enters
        ' _actions with the full list.
        _actions.Add(multinomialAction)

    End Sub

    ''' <summary>
    ''' The display name stays distinct from the action name "worksheetfunction" and from the shared
    ''' Id "excel.multinomial".
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MultiNomial"
        End Get
    End Property

    ''' <summary>
    ''' Returns one id that matches the subject type given to the action constructor, so a change to
    ''' either should be made in both places.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Matches the DoubleType result declared on the action, and the two should stay the same.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Being Shared, the id can be read without an instance, for example when matching type ids.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.multinomial"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Returning the shared Id keeps the instance TypeId and the shared value identical.
            Return MultiNomialResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Supplies the key "multinomial", which matches the action's function name rather than
            ' the display name casing.
            Return "multinomial"
        End Get
    End Property
End Class
