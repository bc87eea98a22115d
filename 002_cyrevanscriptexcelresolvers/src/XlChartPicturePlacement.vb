Imports cyrevan.script.common
''' <summary>
''' Constant resolver for xlAllFaces under the XlChartPicturePlacement subject, returning 7. Classes
''' in this file appear in name order, not value order. By value they run xlSides 1, xlEnd 2,
''' xlEndSides 3, xlFront 4, xlFrontSides 5, xlFrontEnd 6, xlAllFaces 7.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlAllFacesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' InitializeMetadata builds one action_noparam and adds it to the inherited _actions
    ''' collection, so this resolver offers exactly one action. The attribute passed to the
    ''' constructor is the only thing that differs between the constants in this file and the type
    ''' resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Constant marks a fixed value, in contrast to the None on
        ' XlChartPicturePlacementResolver.
        Dim action As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        ' Without this Add, the action is built but never reaches _actions, and the resolver is
        ' left with no action at all.
        Me._actions.Add(action)
    End Sub

    ''' <summary>
    ''' Name is the identifier exactly as written, with its mixed case kept. The shared Id below is
    ''' this name lowercased behind the placement prefix, so renaming one means renaming the other.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlAllFaces"
        End Get
    End Property

    ''' <summary>
    ''' The result type is IntegerType.Id because Execute builds its Result through
    ''' IntegerType.Result. The id passed to action_noparam must name the same type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the placement type id. This is the same id that
    ''' XlChartPicturePlacementResolver declares as ResultTypeIds and stamps on its Result in
    ''' Execute.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartPicturePlacementType.Id
        End Get
    End Property

    ''' <summary>
    ''' Id is Shared, so callers can read it without an instance. Worked example: Name "xlAllFaces"
    ''' lowercased is "xlallfaces", and prefixed it gives the value returned here.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            ' "excel.xlchartpictureplacement." plus the lowercased Name. TypeId returns the same
            ' string.
            Return "excel.xlchartpictureplacement.xlallfaces"
        End Get
    End Property

    ''' <summary>
    ''' TypeId forwards to the shared Id instead of repeating the literal, so the instance and
    ''' shared forms cannot differ.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' All seven placement constants in this file return "constant" here. Only the type resolver
    ''' uses its own key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver class in this file nests its own action_noparam. The names never clash because
    ''' each one is qualified by its outer class, and each carries its own subject, result and
    ''' value.
    ''' </summary>
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' Subject and result ids here must match SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelXlChartPicturePlacementType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The resolver, scope and context arguments are not read. The decision rests only on
        ''' accessor.Has0Params.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only zero-argument access is handled. Any argument list makes this action decline.
            Return If(accessor.Has0Params, True, False)
        End Function

        ''' <summary>
        ''' Execute checks no arguments itself. The zero-argument rule lives only in CanHandle.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' 7 equals 1 Or 2 Or 4, the values of xlSides, xlEnd and xlFront. The other combined
            ' names follow the same sums: xlEndSides 3, xlFrontSides 5 and xlFrontEnd 6. Changing
            ' one base value without the others breaks that arithmetic.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(7)
            ' The Result is written onto the accessor, which the caller passed in, instead of
            ' being kept locally. The return value below reads it back from there.
            accessor.result = result
            ' Storing the result and marking the accessor resolved happen together. The returned
            ' object is therefore the same instance as accessor.result.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Type resolver. The name XlChartPicturePlacement, taken on the ExcelType subject, yields a result
''' typed ExcelXlChartPicturePlacementType. Every placement constant in this file declares that type
''' as its subject.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class XlChartPicturePlacementResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The type resolver registers one action, just as the constants do. Only the attribute
    ''' differs, None instead of Constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' None rather than Constant, because this entry yields a typed value and not a number.
        Dim action As New action_noparam(cyrevan.script.common.ResolverActionAttributes.None)
        Me._actions.Add(action)
    End Sub

    ''' <summary>
    ''' This Name keeps the enumeration's capital X, unlike the seven constant names, which begin
    ''' with lowercase "xl". Ids are lowercased anyway, so the case affects only Name.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlChartPicturePlacement"
        End Get
    End Property

    ''' <summary>
    ''' This result type id is the key that links the levels: it equals SubjectTypeIds on every
    ''' constant resolver in this file.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlChartPicturePlacementType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is ExcelType.Id, so this name is declared against the Excel type itself and not
    ''' against an integer or placement value.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix of every constant Id in this file. Renaming it requires renaming those Ids
            ' too.
            Return "excel.xlchartpictureplacement"
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns "excel.xlchartpictureplacement", this resolver's own Id. It is a separate
    ''' property from ExcelXlChartPicturePlacementType.Id, which Execute puts on the Result.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Type-specific image key. The placement constants use "constant".
            Return "xlchartpictureplacement"
        End Get
    End Property

    ''' <summary>
    ''' The nested action reverses the constants' pairing: its subject is ExcelType and its result
    ''' is the placement type.
    ''' </summary>
    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' ExcelType.Id and ExcelXlChartPicturePlacementType.Id mirror SubjectTypeIds and
            ' ResultTypeIds of the outer class.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlChartPicturePlacementType.Id)
        End Sub

        ''' <summary>
        ''' This is the same check as the constants use. An accessor carrying any parameters is
        ''' declined.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Zero-argument access only.
            Return If(accessor.Has0Params, True, False)
        End Function

        ''' <summary>
        ''' Execute creates a plain Result with New instead of going through a type helper such as
        ''' IntegerType.Result, because there is no number to wrap.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Only TypeId is set. No integer is assigned, unlike the placement constants.
            Dim result As New cyrevan.script.common.Result
            ' The id set here equals SubjectTypeIds of each constant resolver in this file, so a
            ' value produced here carries the type those constants declare as their subject.
            result.TypeId = ExcelXlChartPicturePlacementType.Id

            ' The assignment and the resolved flag below happen together, in the same order as in
            ' the constant resolvers.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Constant resolver under the XlChartPicturePlacement subject, returning 2.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlEndResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' This registration is identical to that of every other constant in this file. Only the value
    ''' in Execute and the Name and Id strings set the resolvers apart.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Name "xlEnd" gives the shared Id "excel.xlchartpictureplacement.xlend" once
            ' lowercased and prefixed.
            Return "xlEnd"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is an integer, matching IntegerType.Result(2) in Execute.
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The same placement subject as the other six constants, so all seven share one
            ' subject type.
            Return ExcelXlChartPicturePlacementType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix "excel.xlchartpictureplacement" plus "." plus "xlend".
            Return "excel.xlchartpictureplacement.xlend"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The subject and result ids repeat the outer SubjectTypeIds and ResultTypeIds.
            ' Changing one place without the other leaves the action and the resolver declaring
            ' different types.
            MyBase.New("noparam", attributes, ExcelXlChartPicturePlacementType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Any parameter on the accessor makes this return False.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' 2 also comes from xlLocationAsObject and xlStack. The subject type, not the integer,
            ' tells them apart.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(2)
            ' In binary, 2 is 010. In a bitwise test, 2 And 1 = 0 and 2 And 4 = 0, so only the
            ' middle bit is set.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Constant resolver under the XlChartPicturePlacement subject, returning 3.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlEndSidesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One Constant-flagged action, built and added the same way as in the other constant
    ''' resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Id below is "excel.xlchartpictureplacement.xlendsides", the lowercase form of this
            ' name behind the prefix.
            Return "xlEndSides"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Like the other constants, it declares the placement type as its subject.
            Return ExcelXlChartPicturePlacementType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlchartpictureplacement.xlendsides"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' Worked pairing: subject ExcelXlChartPicturePlacementType.Id, result IntegerType.Id,
            ' the same two ids the outer properties return.
            MyBase.New("noparam", attributes, ExcelXlChartPicturePlacementType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Zero parameters only. The resolver, scope and context arguments play no part.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' 3 = xlSides (1) + xlEnd (2).
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(3)
            ' In binary, 3 is 011. A test 3 And 4 = 0 shows the front bit is clear, while 3 And 1
            ' = 1 and 3 And 2 = 2 are both nonzero.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Constant resolver under the XlChartPicturePlacement subject, returning 6.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlFrontEndResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One Constant action, registered the same way as in its sibling resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The lowercase form "xlfrontend" is the last segment of Id below.
            Return "xlFrontEnd"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartPicturePlacementType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix plus "xlfrontend". It must stay the lowercase form of Name.
            Return "excel.xlchartpictureplacement.xlfrontend"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The subject and result ids match the outer properties, as in every constant in this
            ' file.
            MyBase.New("noparam", attributes, ExcelXlChartPicturePlacementType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Declines whenever the accessor has parameters.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' 6 = xlFront (4) + xlEnd (2).
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(6)
            ' In binary, 6 is 110. The test 6 And 1 = 0 leaves the sides bit clear, while 6 And 2
            ' = 2 and 6 And 4 = 4 are set.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Constant resolver under the XlChartPicturePlacement subject, returning 4.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlFrontResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The same single-action registration as the other constants.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' "xlFront" lowercased gives "xlfront", which matches the tail of Id.
            Return "xlFront"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartPicturePlacementType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix plus "xlfront". It shares its start with "xlfrontend" and "xlfrontsides" but
            ' stays a distinct full string.
            Return "excel.xlchartpictureplacement.xlfront"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The subject is the placement type and the result is an integer, as in the outer
            ' class.
            MyBase.New("noparam", attributes, ExcelXlChartPicturePlacementType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Zero-argument access only.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' 4 is the largest single value of the set. With 1 and 2 it reaches every sum up to 7
            ' without two names sharing a value.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(4)
            ' In binary, 4 is 100. A test 4 And 3 = 0 shows that neither lower bit is set.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Constant resolver under the XlChartPicturePlacement subject, returning 5.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlFrontSidesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One Constant action, as in each of the other placement constants.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The Id segment "xlfrontsides" is this name lowercased.
            Return "xlFrontSides"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartPicturePlacementType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix plus "xlfrontsides".
            Return "excel.xlchartpictureplacement.xlfrontsides"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The ids match SubjectTypeIds and ResultTypeIds of the outer class.
            MyBase.New("noparam", attributes, ExcelXlChartPicturePlacementType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Returns False for any accessor that carries parameters.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' 5 = xlFront (4) + xlSides (1).
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(5)
            ' In binary, 5 is 101. The tests 5 And 4 = 4 and 5 And 1 = 1 are nonzero, while 5 And
            ' 2 = 0.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Constant resolver under the XlChartPicturePlacement subject, returning 1.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlSidesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The last of the seven constants, registered the same way as the rest.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' "xlsides" lowercased forms the final segment of Id.
            Return "xlSides"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartPicturePlacementType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix plus "xlsides".
            Return "excel.xlchartpictureplacement.xlsides"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The subject and result ids match the outer class.
            MyBase.New("noparam", attributes, ExcelXlChartPicturePlacementType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Zero parameters only, as in every action in this file.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' 1 is the lowest value. No placement constant in this file returns 0.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(1)
            ' In binary, 1 is 001, so only the lowest bit is set. The test 1 And 6 = 0 confirms
            ' that the end and front bits are clear.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
