' Exposes the save conflict resolution names as script members through MEF exports, again as a
' two-hop chain. XlSaveConflictResolution turns the Excel subject into a value typed as the
' conflict-resolution type. xlLocalSessionChanges, xlOtherSessionChanges and xlUserResolution each
' take that type as their subject and yield a fixed integer. Every resolver registers a single
' action that accepts only a use without arguments. Execute builds the Result, writes it to
' accessor.result, sets accessor.resolved and returns the stored object.
Imports System.ComponentModel.Composition

''' <summary>
''' This is the entry resolver of the chain, exported so composition finds it. It bridges from the
''' Excel subject to the conflict-resolution type.
''' </summary>
<Export(GetType(common.IElementResolver))> Public Class XlSaveConflictResolutionResolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Attribute value 0 marks this as the type-level resolver, unlike the constants below,
        ' which use 128.
        Dim action1 As New action_noparam(0)
        _actions.Add(action1)
    End Sub
    Overrides ReadOnly Property Name As String
        Get
            Return "XlSaveConflictResolution"
        End Get
    End Property
    ''' <summary>
    ''' The conflict-resolution type id returned here is the subject type id all three constant
    ''' resolvers declare. Renaming it on one side alone breaks the link.
    ''' </summary>
    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlSaveConflictResolutionType.Id
        End Get
    End Property
    ''' <summary>
    ''' The subject is the Excel type itself, so this member is looked up on Excel rather than on
    ''' another value.
    ''' </summary>
    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    ''' <summary>
    ''' The constant ids in this file all start with this string followed by a dot.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsaveconflictresolution"
        End Get
    End Property
    Overrides ReadOnly Property TypeId As String 'element type id
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' The image key is specific to this type, while the constants share "constant".
    ''' </summary>
    Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlsaveconflictresolution"
        End Get
    End Property

    Class action_noparam : Inherits common.ElementResolverAction
        Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' The subject and result ids passed here repeat the outer resolver's SubjectTypeIds
            ' and ResultTypeIds. They must be kept equal by hand.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlSaveConflictResolutionType.Id)
        End Sub
        Overloads Overrides Function CanHandle(resolver As common.IElementResolver, _
                                               scope As common.Scope, _
                                               context As common.ElementContext, _
                                               accessor As common.ElementAccessor) As Boolean
            ' Returns True for a bare member access and False for any use with arguments, so only
            ' the no-parameter form resolves here.
            If accessor.Has0Params() Then Return True
            Return False
        End Function
        Overrides Function Execute(resolver As common.IElementResolver, _
                                   scope As common.Scope, _
                                   context As common.ElementContext, _
                                   accessor As common.ElementAccessor) As Object

            ' Only TypeId is set and no value is attached. The result matters solely as a subject
            ' of the conflict-resolution type.
            Dim res As New common.Result With {.TypeId = ExcelXlSaveConflictResolutionType.Id}

            ' Sets result first and then resolved, and returns the same Result that now sits on
            ' the accessor.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Constant resolver whose subject is the conflict-resolution type and whose result is an integer.
''' </summary>
<Export(GetType(common.IElementResolver))> Public Class xlLocalSessionChangesResolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Passes 128 as the attributes, like every constant resolver in these files.
        Dim action1 As New action_noparam(128)
        _actions.Add(action1)
    End Sub
    Overrides ReadOnly Property Name As String
        Get
            Return "xlLocalSessionChanges"
        End Get
    End Property
    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' This subject matches XlSaveConflictResolutionResolver's ResultTypeIds, which is what lets
    ''' this constant apply to that resolver's output.
    ''' </summary>
    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlSaveConflictResolutionType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The id extends "excel.xlsaveconflictresolution" with this constant's lower-case
            ' name.
            Return "excel.xlsaveconflictresolution.xllocalsessionchanges"
        End Get
    End Property
    Overrides ReadOnly Property TypeId As String 'element type id
        Get
            Return Id
        End Get
    End Property
    Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam : Inherits common.ElementResolverAction
        Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' The subject is the conflict-resolution type and the result is the integer type, the
            ' reverse direction of the entry resolver's action.
            MyBase.New("noparam", attributes, ExcelXlSaveConflictResolutionType.Id, common.IntegerType.Id)
        End Sub
        Overloads Overrides Function CanHandle(resolver As common.IElementResolver, _
                                               scope As common.Scope, _
                                               context As common.ElementContext, _
                                               accessor As common.ElementAccessor) As Boolean
            ' The member resolves only without arguments. For example, xlLocalSessionChanges used
            ' with one argument is declined.
            If accessor.Has0Params() Then Return True
            Return False
        End Function
        Overrides Function Execute(resolver As common.IElementResolver, _
                                   scope As common.Scope, _
                                   context As common.ElementContext, _
                                   accessor As common.ElementAccessor) As Object

            ' xlLocalSessionChanges yields 2. The three constants in this file map to 2, 3 and 1.
            Dim res As common.Result = common.IntegerType.Result(2)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Same structure as xlLocalSessionChangesResolver, differing only in Name, Id and the integer
''' produced.
''' </summary>
<Export(GetType(common.IElementResolver))> Public Class xlOtherSessionChangesResolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(128)
        _actions.Add(action1)
    End Sub
    Overrides ReadOnly Property Name As String
        Get
            Return "xlOtherSessionChanges"
        End Get
    End Property
    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property
    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlSaveConflictResolutionType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsaveconflictresolution.xlothersessionchanges"
        End Get
    End Property
    Overrides ReadOnly Property TypeId As String 'element type id
        Get
            Return Id
        End Get
    End Property
    Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam : Inherits common.ElementResolverAction
        Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlSaveConflictResolutionType.Id, common.IntegerType.Id)
        End Sub
        Overloads Overrides Function CanHandle(resolver As common.IElementResolver, _
                                               scope As common.Scope, _
                                               context As common.ElementContext, _
                                               accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params() Then Return True
            Return False
        End Function
        Overrides Function Execute(resolver As common.IElementResolver, _
                                   scope As common.Scope, _
                                   context As common.ElementContext, _
                                   accessor As common.ElementAccessor) As Object

            ' xlOtherSessionChanges yields 3, the largest of this file's three values.
            Dim res As common.Result = common.IntegerType.Result(3)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' The third constant of the conflict-resolution type follows the same pattern.
''' </summary>
<Export(GetType(common.IElementResolver))> Public Class xlUserResolutionResolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(128)
        _actions.Add(action1)
    End Sub
    Overrides ReadOnly Property Name As String
        Get
            Return "xlUserResolution"
        End Get
    End Property
    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property
    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlSaveConflictResolutionType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsaveconflictresolution.xluserresolution"
        End Get
    End Property
    Overrides ReadOnly Property TypeId As String 'element type id
        Get
            Return Id
        End Get
    End Property
    Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam : Inherits common.ElementResolverAction
        Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlSaveConflictResolutionType.Id, common.IntegerType.Id)
        End Sub
        Overloads Overrides Function CanHandle(resolver As common.IElementResolver, _
                                               scope As common.Scope, _
                                               context As common.ElementContext, _
                                               accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params() Then Return True
            Return False
        End Function
        Overrides Function Execute(resolver As common.IElementResolver, _
                                   scope As common.Scope, _
                                   context As common.ElementContext, _
                                   accessor As common.ElementAccessor) As Object

            ' xlUserResolution yields 1, so the set 1, 2, 3 is covered once each.
            Dim res As common.Result = common.IntegerType.Result(1)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
