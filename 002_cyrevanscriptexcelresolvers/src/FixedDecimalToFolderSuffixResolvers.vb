' Exposes six Excel members to the script engine as element resolvers: the application's
' FixedDecimal setting, the worksheet functions Fixed and Floor, Flip on shapes and shape ranges,
' a chart's Floor, and the web options' FolderSuffix. Each resolver class is exported through MEF
' as an IElementResolver. In InitializeMetadata it fills the inherited _actions list with one
' nested action per subject type it supports, describing parameters where the member takes
' arguments. An action's CanHandle compares the type id of the previous element's result with the
' action's own subject type, and Execute then calls the Excel member on that result's object.
' Execute stores the wrapped value in accessor.result, sets accessor.resolved and returns that
' same result, so the next element in the chain finds it as its previous result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office


' Microsoft.Office.Interop.Excel.Application
<Export(GetType(IElementResolver))>
Public Class FixedDecimalResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Serves FixedDecimal on the Excel application object, both as a read and, when the script
    ''' assigns to it, as a write.
    ''' </summary>
    Public Class action_application_fixeddecimal
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The third and fourth arguments are the subject type that CanHandle tests and the
            ' result type, the same pair the resolver reports in SubjectTypeIds and ResultTypeIds.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The test goes through accessor.prev, so the name is accepted only when it follows
            ' another element whose result is typed as an Excel application, as in
            ' app.FixedDecimal.
            If Not accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return False
            End If

            Return True
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' An assignment such as app.FixedDecimal = true takes this branch; a plain read falls
            ' to the Else branch.
            If accessor.isSettingValue Then
                ' The new value is the Boolean view of the assigned value, passed through
                ' ScriptUtils.UndoubleQuotes before it is written to the Excel property.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim leftObj = accessor.prev.result.Obj
                leftObj.FixedDecimal = val
                ' After a write, the result is the application result itself rather than a
                ' Boolean, so what follows the assignment in the chain still sees the application
                ' as its subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim leftObj = accessor.prev.result.Obj
                Dim val = leftObj.FixedDecimal
                ' A read wraps Excel's current FixedDecimal value as a BooleanType result,
                ' matching the result type declared in the constructor.
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' FixedDecimal takes no arguments, so the single action is registered with no parameter
    ''' descriptions, and its attributes are left as Nothing.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_application_fixeddecimal As action_application_fixeddecimal = New action_application_fixeddecimal(Nothing)
        _actions.Add(action_application_fixeddecimal)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FixedDecimal"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Id is Shared, so other code can read the resolver's identifier without an instance, and
    ''' TypeId returns the same string for an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.fixeddecimal"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fixeddecimal"
        End Get
    End Property

End Class

' Microsoft.Office.Interop.Excel.WorksheetFunction
<Export(GetType(IElementResolver))>
Public Class FixedResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Calls the worksheet function Fixed with one, two or three arguments and returns its text as
    ''' a StringType result.
    ''' </summary>
    Public Class action_worksheetfunction_fixed
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If Not accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return False
            End If

            Return True
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The branch is chosen by argument count. For a call with two arguments, the second
            ' branch runs Fixed(param1, param2), and Excel's returned string is wrapped by
            ' StringType.Result.
            If accessor.Has1Params Then
                Dim leftObj = accessor.prev.result.Obj
                ' Each argument is converted by ScriptUtils.ParseAccessorParam before it is passed
                ' to Excel.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ret = leftObj.Fixed(param1)
                accessor.result = StringType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim leftObj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ret = leftObj.Fixed(param1, param2)
                accessor.result = StringType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim leftObj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ret = leftObj.Fixed(param1, param2, param3)
                accessor.result = StringType.Result(ret)
                accessor.resolved = True
            End If

            ' When none of the three count checks holds, neither result nor resolved is set here,
            ' so this returns whatever accessor.result already held.
            Return accessor.result

        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim action_worksheetfunction_fixed As action_worksheetfunction_fixed = New action_worksheetfunction_fixed(Nothing)
        ' Arg1 is described as a Double and Arg2 and Arg3 as ObjectType, in the same order that
        ' Execute passes param1 to param3. All three are added with the same False flag.
        action_worksheetfunction_fixed.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
        action_worksheetfunction_fixed.Add(New ElementResolverParameter("Arg2", ObjectType.Id, False))
        action_worksheetfunction_fixed.Add(New ElementResolverParameter("Arg3", ObjectType.Id, False))

        ' Only after its parameters are attached is the action added to the list the resolver
        ' exposes.
        _actions.Add(action_worksheetfunction_fixed)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Fixed"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.fixed"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fixed"
        End Get
    End Property

End Class

' Microsoft.Office.Interop.Excel.Shape
' Microsoft.Office.Interop.Excel.ShapeRange
<Export(GetType(IElementResolver))>
Public Class FlipResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Flips a single shape and yields no value; action_shaperange_flip does the same for shape
    ''' ranges.
    ''' </summary>
    Public Class action_shape_flip
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' EmptyType is declared as the result, because Flip is called for its effect and
            ' nothing it returns is kept.
            MyBase.New("shape", attributes, ExcelShapeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If Not accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return False
            End If

            Return True
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Only param1 is parsed and passed as the flip command, whatever the number of
            ' arguments supplied.
            Dim leftObj = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            leftObj.Flip(param1)
            ' The result is a fresh EmptyType result rather than the shape, so nothing useful
            ' follows Flip in a chain.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Same body as action_shape_flip, but it accepts only ShapeRange subjects. Keeping separate
    ''' actions lets each CanHandle test a single type id.
    ''' </summary>
    Public Class action_shaperange_flip
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If Not accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return False
            End If

            Return True
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim leftObj = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            leftObj.Flip(param1)
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Both actions get one FlipCmd parameter typed with OfficeMsoFlipCmdType, which is the value
    ''' Execute reads from param1.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_shape_flip As action_shape_flip = New action_shape_flip(Nothing)
        action_shape_flip.Add(New ElementResolverParameter("FlipCmd", OfficeMsoFlipCmdType.Id, False))

        _actions.Add(action_shape_flip)

        Dim action_shaperange_flip As action_shaperange_flip = New action_shaperange_flip(Nothing)
        action_shaperange_flip.Add(New ElementResolverParameter("FlipCmd", OfficeMsoFlipCmdType.Id, False))

        _actions.Add(action_shaperange_flip)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Flip"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The two subject ids are joined with a comma, one for each registered action, while
            ' ResultTypeIds lists only EmptyType, since both actions return it.
            Return ExcelShapeType.Id + "," + ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.flip"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "flip"
        End Get
    End Property

End Class

' Microsoft.Office.Interop.Excel.Chart
' Microsoft.Office.Interop.Excel.WorksheetFunction
<Export(GetType(IElementResolver))>
Public Class FloorResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' On a chart, Floor is a property holding the chart's floor object. This action takes no
    ''' arguments and wraps that object as an ExcelFloorType result, so later elements can resolve
    ''' members of the floor.
    ''' </summary>
    Public Class action_chart_floor
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelFloorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If Not accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return False
            End If

            Return True
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim leftObj = accessor.prev.result.Obj
            Dim ret = leftObj.Floor
            accessor.result = ExcelFloorType.Result(ret)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' On a worksheet function, the same name is a two-argument numeric function whose value is
    ''' returned as a DoubleType result.
    ''' </summary>
    Public Class action_worksheetfunction_floor
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If Not accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return False
            End If

            Return True
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Both arguments are parsed and passed in order. A call like Floor(7.5, 2) passes 7.5
            ' and 2 and wraps whatever Double Excel returns.
            Dim leftObj = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim ret = leftObj.Floor(param1, param2)
            accessor.result = DoubleType.Result(ret)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' The chart action has no parameters, while the worksheet-function action gets two Double
    ''' parameters, Arg1 and Arg2, in the order Execute passes them.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_chart_floor As action_chart_floor = New action_chart_floor(Nothing)
        _actions.Add(action_chart_floor)

        Dim action_worksheetfunction_floor As action_worksheetfunction_floor = New action_worksheetfunction_floor(Nothing)
        action_worksheetfunction_floor.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
        action_worksheetfunction_floor.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))

        _actions.Add(action_worksheetfunction_floor)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Floor"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject ids are listed in the same order as the result ids below: the chart pairs
            ' with ExcelFloorType and the worksheet function with DoubleType. Each action's
            ' constructor sets the pairing it actually uses.
            Return ExcelChartType.Id + "," + ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelFloorType.Id + "," + DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.floor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "floor"
        End Get
    End Property

End Class


' Microsoft.Office.Interop.Excel.DefaultWebOptions
' Microsoft.Office.Interop.Excel.WebOptions
<Export(GetType(IElementResolver))>
Public Class FolderSuffixResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Reads FolderSuffix from the application-wide default web options;
    ''' action_weboptions_foldersuffix does the same for a WebOptions subject.
    ''' </summary>
    Public Class action_defaultweboptions_foldersuffix
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If Not accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id Then
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' isSettingValue is not checked, so this action only ever reads FolderSuffix and returns
        ''' it as a StringType result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim leftObj = accessor.prev.result.Obj
            Dim ret = leftObj.FolderSuffix
            accessor.result = StringType.Result(ret)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Identical to the default-web-options action except for the subject type it accepts.
    ''' CanHandle picks between the two by the previous result's type id.
    ''' </summary>
    Public Class action_weboptions_foldersuffix
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("weboptions", attributes, ExcelWebOptionsType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If Not accessor.prev.result.TypeId = ExcelWebOptionsType.Id Then
                Return False
            End If

            Return True
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim leftObj = accessor.prev.result.Obj
            Dim ret = leftObj.FolderSuffix
            accessor.result = StringType.Result(ret)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Neither action takes arguments, so both are registered with no parameter descriptions and
    ''' with Nothing for their attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_defaultweboptions_foldersuffix As action_defaultweboptions_foldersuffix = New action_defaultweboptions_foldersuffix(Nothing)
        _actions.Add(action_defaultweboptions_foldersuffix)

        Dim action_weboptions_foldersuffix As action_weboptions_foldersuffix = New action_weboptions_foldersuffix(Nothing)
        _actions.Add(action_weboptions_foldersuffix)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FolderSuffix"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Both subject ids share StringType as their result, which is why ResultTypeIds below
            ' lists only one id.
            Return ExcelDefaultWebOptionsType.Id + "," + ExcelWebOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.foldersuffix"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "foldersuffix"
        End Get
    End Property

End Class
