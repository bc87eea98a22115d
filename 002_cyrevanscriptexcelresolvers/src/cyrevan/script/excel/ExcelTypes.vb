Imports cyrevan.script.excel.resolvers
Imports cyrevan.script.common


Namespace Global.cyrevan.script.excel
   ''' <summary>
   ''' Exported to MEF under IResultType, so a composition container finds this kind without any
   ''' registration elsewhere. Without the attribute, no import of IResultType sees it. Every class
   ''' in this file repeats the same shape, and each class's Id is what ties a Result to it.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelPlotAreaType
      Inherits AbstractExcelResultType

#Region "Properties"
      ''' <summary>
      ''' Reads the shared Id rather than repeating the literal, so the instance identifier and the
      ''' one stamped by Result always agree.
      ''' </summary>
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' For any instance this gives "excel.plotarea", 14 characters, the same string that
            ' Result stamps. Nothing on the instance is consulted, so every plot area instance
            ' reports an identical TypeId.
            Return Excel.ExcelPlotAreaType.Id
         End Get
      End Property

      ''' <summary>
      ''' True for every kind in this file, so Excel automation objects are handled as references
      ''' rather than as values.
      ''' </summary>
      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' A constant with no input. It belongs to the kind rather than to a wrapped Result, so
            ' one plot area object cannot answer differently from another.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      ''' <summary>
      ''' Wraps any object as a plot area result. This method does no check on o, so a null or an
      ''' object of another kind is tagged the same way; IsTypeFor is where objects get inspected.
      ''' </summary>
      Public Shared Function Result(ByVal o As Object) As Result
         ' A new Result is built on each call. Wrapping the same object twice yields two distinct
         ' Result instances, each stamped on its own, and nothing is cached between calls.
         Dim res As Result = New Result(o)
         ' TypeId is set after construction. It is what marks the wrapped object as this kind for
         ' code that works from type ids.
         res.TypeId = Excel.ExcelPlotAreaType.Id
         ' The caller gets the Result with its tag already in place. For example, Result(x).TypeId
         ' equals ExcelPlotAreaType.Id, which also equals the TypeId of any instance of this
         ' class.
         Return res
      End Function
      ''' <summary>
      ''' Adds nothing to the base test, so which objects count as this kind is decided entirely in
      ''' AbstractExcelResultType.
      ''' </summary>
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' Whatever the base returns for obj, True or False, comes back unchanged. Deleting this
         ' override would leave calls dispatching to the same base implementation, so the result
         ' would not differ.
         Return MyBase.IsTypeFor(obj)

      End Function


      ''' <summary>
      ''' Lowercase, dot-separated key, shared so callers can name the kind without an instance.
      ''' Changing it changes the TypeId of every Result this class builds, and any lookup keyed on
      ''' the old string stops matching.
      ''' </summary>
      Public Shared ReadOnly Property Id As String
         Get
            ' The Id is Name lowercased with its space turned into a dot ("Excel PlotArea" becomes
            ' "excel.plotarea"), but both are typed out by hand. Editing one leaves the other as
            ' it was.
            Return "excel.plotarea"
         End Get
      End Property

      ''' <summary>
      ''' Display text only; no code here compares it, so it can change without affecting lookups by
      ''' Id.
      ''' </summary>
      Public Overrides ReadOnly Property Name As String
         Get
            ' Mixed case with a space, unlike the Id, so it cannot serve as a lookup key without a
            ' translation step.
            Return "Excel PlotArea"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Collection kind "excel.points". It is one of the few classes here that names its item kind,
   ''' ExcelPointType, through DefaultMemberType.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelPointsType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Reads this class's own Id, not ExcelPointType.Id. The two differ only by the
            ' trailing "s" ("excel.points" against "excel.point"), so a slip here would make the
            ' collection report the item kind.
            Return Excel.ExcelPointsType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' True as for the other kinds. The collection object is therefore passed around as a
            ' reference, not copied as a value.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      ''' <summary>
      ''' Tags the collection object itself; its items are neither wrapped nor tagged by this
      ''' method.
      ''' </summary>
      Public Shared Function Result(ByVal o As Object) As Result
         ' Construction wraps the collection object as given. Its items are not enumerated or
         ' inspected here.
         Dim res As Result = New Result(o)
         ' After this assignment the Result reads "excel.points". A single point taken from the
         ' collection must go through ExcelPointType.Result to carry "excel.point" instead.
         res.TypeId = Excel.ExcelPointsType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' The single point kind forwards to the base in exactly the same way. Neither override
         ' therefore tells a collection of points from one point; any such distinction comes from
         ' the base class.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Twelve characters, sharing the prefix "excel.point" with the item kind. A prefix
            ' match on type ids would accept both, while exact equality keeps them apart.
            Return "excel.points"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only, "Excel Points". It does not feed into DefaultMember or
            ' DefaultMemberType.
            Return "Excel Points"
         End Get
      End Property

#End Region


      ''' <summary>
      ''' The member name used when a script indexes the collection directly. Every collection kind
      ''' here that overrides it uses the same "excel.item" name.
      ''' </summary>
      Public Overrides ReadOnly Property DefaultMember As String
         Get
            ' A literal typed out in this class rather than a shared value. Renaming the member
            ' name would mean editing every collection kind that returns it.
            Return "excel.item"
         End Get
      End Property

      ''' <summary>
      ''' Taken from ExcelPointType's shared Id, so the element kind follows that class if its
      ''' identifier changes.
      ''' </summary>
      Public Overrides ReadOnly Property DefaultMemberType As String
         Get
            ' Evaluated on each read, and currently "excel.point". A Result tagged "excel.points"
            ' therefore declares items of kind "excel.point".
            Return ExcelPointType.Id
         End Get
      End Property

   End Class

   ''' <summary>
   ''' Single point kind, the element type that ExcelPointsType declares for its items.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelPointType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Gives "excel.point", the same value ExcelPointsType.DefaultMemberType returns. That
            ' equality is what links the collection's items to this kind.
            Return Excel.ExcelPointType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True. Points reached through the collection's default member are handled as
            ' references like the collection itself.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Any object is accepted. Passing the whole points collection here would tag it
         ' "excel.point", because no check separates a collection from an item.
         Dim res As Result = New Result(o)
         ' This assignment is the only thing that distinguishes this Result from one built by
         ' ExcelPointsType.Result on the same object.
         res.TypeId = Excel.ExcelPointType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' No point-specific test is added. The decision for obj is exactly the base class's.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Referenced by ExcelPointsType.DefaultMemberType, so editing this literal also
            ' changes the item kind that collection declares, with no edit there.
            Return "excel.point"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' "Excel Point" lowercased, with its space replaced by a dot, matches the Id above,
            ' but nothing in the code enforces that match.
            Return "Excel Point"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Protection kind, a plain reference type with no default member of its own.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelProtectionType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.protection" (16 characters) through the shared Id, so the instance
            ' identifier and the one Result stamps cannot drift apart.
            Return Excel.ExcelProtectionType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True, set on the kind rather than on each wrapped protection object.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Construction and tagging are two separate steps. The caller only receives the Result
         ' after both have run, so it never sees it untagged.
         Dim res As Result = New Result(o)
         ' Overwrites whatever TypeId the Result constructor left, so the final tag is always
         ' "excel.protection" whatever o is.
         res.TypeId = Excel.ExcelProtectionType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' Forwards unchanged; a null obj gets whatever answer the base gives for null.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' No class in this file returns this Id from DefaultMemberType, so it is reached only
            ' by direct tagging or by looking up the kind itself.
            Return "excel.protection"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Separate from the Id; changing this text leaves all comparisons on
            ' "excel.protection" unaffected.
            Return "Excel Protection"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Collection kind whose items are declared as ExcelPublishObjectType.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelPublishObjectsType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' For any instance this yields "excel.publishobjects", matching the tag that the
            ' shared Result factory applies.
            Return Excel.ExcelPublishObjectsType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True, the same answer the element kind gives, so collection and items are
            ' treated alike in this respect.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Wraps the collection object itself; the individual publish objects are not wrapped
         ' here.
         Dim res As Result = New Result(o)
         ' After this line the Result reads "excel.publishobjects". Its items are declared through
         ' DefaultMemberType, not stamped here.
         res.TypeId = Excel.ExcelPublishObjectsType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' The base decides alone. Neither this class nor ExcelPublishObjectType adds a test that
         ' would tell a collection from one of its items.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Twenty characters, while the element kind "excel.publishobject" has nineteen. Only
            ' exact string comparison keeps the two kinds distinct.
            Return "excel.publishobjects"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only. It keeps the plural form that the Id also has.
            Return "Excel PublishObjects"
         End Get
      End Property

#End Region


      ''' <summary>
      ''' Same "excel.item" member name as the other collection kinds, so scripts index every
      ''' collection the same way.
      ''' </summary>
      Public Overrides ReadOnly Property DefaultMember As String
         Get
            ' Typed out again here rather than read from a shared constant, so it matches the
            ' other collection kinds only while each copy is kept the same.
            Return "excel.item"
         End Get
      End Property

      ''' <summary>
      ''' Items reached through the default member are typed as ExcelPublishObjectType, by its
      ''' shared Id.
      ''' </summary>
      Public Overrides ReadOnly Property DefaultMemberType As String
         Get
            ' For a Result tagged "excel.publishobjects", the declared item kind is therefore
            ' "excel.publishobject", read fresh on each access.
            Return ExcelPublishObjectType.Id
         End Get
      End Property

   End Class

   ''' <summary>
   ''' Element kind that ExcelPublishObjectsType declares for indexed access.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelPublishObjectType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Gives "excel.publishobject", the same string the collection kind returns from
            ' DefaultMemberType.
            Return Excel.ExcelPublishObjectType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True, as for the collection this kind belongs to.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Any object is wrapped without inspection; only the tag assigned next identifies it as a
         ' single publish object.
         Dim res As Result = New Result(o)
         ' Stamps the singular id. Using the plural class's Result here would give the item a
         ' collection tag instead.
         res.TypeId = Excel.ExcelPublishObjectType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' The answer for obj is the base answer, passed back unchanged.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' ExcelPublishObjectsType reads this property for its DefaultMemberType, so a change
            ' here silently changes that collection's declared item kind as well.
            Return "excel.publishobject"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Lowercasing and swapping the space for a dot gives the Id, but each is maintained by
            ' hand.
            Return "Excel PublishObject"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Query tables collection. It overrides neither DefaultMember nor DefaultMemberType, so
   ''' indexing uses whatever AbstractExcelResultType provides.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelQueryTablesType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.querytables" for every instance, by way of the shared Id.
            Return Excel.ExcelQueryTablesType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True, independent of any wrapped query tables object.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' A fresh Result for each call; nothing here records which objects have been wrapped
         ' before.
         Dim res As Result = New Result(o)
         ' Tags the collection "excel.querytables". No element kind is declared for it in this
         ' class, so indexed items get whatever typing the base supplies.
         res.TypeId = Excel.ExcelQueryTablesType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' Forwards unchanged, so the query tables collection and a single query table are judged
         ' by the same base test.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Seventeen characters, one more than "excel.querytable". Callers must compare the
            ' whole string, since the singular id is a prefix of this one.
            Return "excel.querytables"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text "Excel QueryTables". It plays no part in the item typing described on
            ' the class.
            Return "Excel QueryTables"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Single query table kind. No collection in this file names it as an item type.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelQueryTableType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Gives "excel.querytable", the singular id, for every instance.
            Return Excel.ExcelQueryTableType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True, as for the collection kind.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Takes any object. The tag applied on the next line is what marks it as a single query
         ' table rather than the collection.
         Dim res As Result = New Result(o)
         ' Overwrites the constructor's TypeId. Without this line the Result would carry whatever
         ' TypeId construction left.
         res.TypeId = Excel.ExcelQueryTableType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' The base's answer is returned as is; no query-table-specific check exists here.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' A prefix of "excel.querytables", so a StartsWith test on this value would also match
            ' the collection kind.
            Return "excel.querytable"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Separate display string; editing it does not change the Id.
            Return "Excel QueryTable"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Ranges collection. As with the query tables collection, item typing comes from the base
   ''' class.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelRangesType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.ranges" for every instance through the shared Id.
            Return Excel.ExcelRangesType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True for the ranges collection.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Wraps the collection object; its member ranges are not visited.
         Dim res As Result = New Result(o)
         ' After this line the Result reads "excel.ranges". Tagging a single range this way by
         ' mistake would give it the collection id.
         res.TypeId = Excel.ExcelRangesType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' Delegates unchanged, so nothing in this override separates a ranges collection from a
         ' single range.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Twelve characters against eleven for "excel.range". StartsWith("excel.range") would
            ' accept both, so only exact equality separates them.
            Return "excel.ranges"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Plural display name, matching the plural Id after lowercasing and a dot for the
            ' space.
            Return "Excel Ranges"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Range kind, tagged "excel.range". It is distinct from "excel.ranges", and only the trailing
   ''' letter separates the two ids.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelRangeType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Gives "excel.range" for every instance; the collection kind returns "excel.ranges"
            ' instead.
            Return Excel.ExcelRangeType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True, so a range is passed around as a reference to the wrapped object.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Any object is accepted, including a ranges collection. The tag alone decides which kind
         ' it is taken to be.
         Dim res As Result = New Result(o)
         ' Stamps the singular "excel.range". This is the only difference from
         ' ExcelRangesType.Result applied to the same object.
         res.TypeId = Excel.ExcelRangeType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' The base decides; no range-specific test is added.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Eleven characters. It is a prefix of "excel.ranges", which matters for any lookup
            ' that compares by prefix rather than by whole string.
            Return "excel.range"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only; not used in any comparison here.
            Return "Excel Range"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Recent files collection. Item typing comes from the base class.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelRecentFilesType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.recentfiles" for every instance.
            Return Excel.ExcelRecentFilesType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True for the recent files collection.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Wraps the collection; individual recent files are not wrapped by this method.
         Dim res As Result = New Result(o)
         ' Tags the collection. No DefaultMemberType override here names "excel.recentfile" as its
         ' item kind.
         res.TypeId = Excel.ExcelRecentFilesType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' The answer for obj is passed back from the base unchanged.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Seventeen characters; "excel.recentfile" is the same minus the final "s".
            Return "excel.recentfiles"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text; keeps the plural form of the Id.
            Return "Excel RecentFiles"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Single recent file kind.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelRecentFileType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Gives "excel.recentfile", the singular id.
            Return Excel.ExcelRecentFileType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True, as for the collection.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Accepts any object; only the tag on the next line marks it as a single recent file.
         Dim res As Result = New Result(o)
         ' Overwrites the TypeId left by construction with the singular id.
         res.TypeId = Excel.ExcelRecentFileType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' Forwards to the base with no added test.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' A prefix of "excel.recentfiles", so lookups must compare whole ids.
            Return "excel.recentfile"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel RecentFile"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Rectangular gradient kind, a plain reference type.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelRectangularGradientType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.rectangulargradient", 25 characters, for every instance.
            Return Excel.ExcelRectangularGradientType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True, independent of the wrapped object.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' One new Result per call, wrapping o as given.
         Dim res As Result = New Result(o)
         ' After this line the Result reads "excel.rectangulargradient".
         res.TypeId = Excel.ExcelRectangularGradientType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' No gradient-specific check is made; the base result stands.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' The longest ids here share its length of 25 characters, so code that limits id
            ' length must allow at least that.
            Return "excel.rectangulargradient"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' "Excel RectangularGradient" lowercased, with a dot for the space, gives the Id, but
            ' the two are kept separately.
            Return "Excel RectangularGradient"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Research kind, a plain reference type.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelResearchType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.research" for every instance.
            Return Excel.ExcelResearchType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Wraps any object; the next line alone makes it a research result.
         Dim res As Result = New Result(o)
         ' Stamps "excel.research", overwriting whatever the constructor left.
         res.TypeId = Excel.ExcelResearchType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' Forwards unchanged to the base.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Fourteen characters; no other id here shares its text after the "excel." prefix.
            Return "excel.research"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel Research"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Routing slip kind, a plain reference type.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelRoutingSlipType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.routingslip" for every instance.
            Return Excel.ExcelRoutingSlipType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' A new Result wrapping o; nothing is shared between calls.
         Dim res As Result = New Result(o)
         ' Tags the Result "excel.routingslip".
         res.TypeId = Excel.ExcelRoutingSlipType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' The base alone decides whether obj counts as this kind.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Seventeen characters. No DefaultMemberType in this file returns it.
            Return "excel.routingslip"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel RoutingSlip"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Kind named RTD, tagged "excel.rtd".
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelRTDType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.rtd" for every instance.
            Return Excel.ExcelRTDType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Wraps o without inspection.
         Dim res As Result = New Result(o)
         ' Stamps "excel.rtd" on the new Result.
         res.TypeId = Excel.ExcelRTDType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' Forwards unchanged to the base.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Nine characters, the shortest id here. The uppercase letters of the Name are
            ' lowercased here too.
            Return "excel.rtd"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' "Excel RTD" keeps the capitals that the Id drops, so the two differ in case as well
            ' as in the separator.
            Return "Excel RTD"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Scenarios collection whose items are declared as ExcelScenarioType.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelScenariosType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.scenarios" for every instance.
            Return Excel.ExcelScenariosType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Wraps the scenarios collection; its individual scenarios are not wrapped here.
         Dim res As Result = New Result(o)
         ' Tags the collection; items are declared separately through DefaultMemberType below.
         res.TypeId = Excel.ExcelScenariosType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' Delegates unchanged, as ExcelScenarioType does, so neither override distinguishes the
         ' collection from a scenario.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Fifteen characters; the element kind "excel.scenario" is one shorter.
            Return "excel.scenarios"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel Scenarios"
         End Get
      End Property

#End Region


      ''' <summary>
      ''' Indexing a scenarios collection goes through the shared "excel.item" member.
      ''' </summary>
      Public Overrides ReadOnly Property DefaultMember As String
         Get
            ' Same literal as the other collection kinds that override this property, each typed
            ' out separately.
            Return "excel.item"
         End Get
      End Property

      ''' <summary>
      ''' Elements are typed as ExcelScenarioType, read from its shared Id so the two stay in step.
      ''' </summary>
      Public Overrides ReadOnly Property DefaultMemberType As String
         Get
            ' Currently "excel.scenario". Indexing a Result tagged "excel.scenarios" declares that
            ' item kind.
            Return ExcelScenarioType.Id
         End Get
      End Property

   End Class

   ''' <summary>
   ''' Single scenario kind, the element type that ExcelScenariosType declares.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelScenarioType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Gives "excel.scenario", the value ExcelScenariosType.DefaultMemberType returns.
            Return Excel.ExcelScenarioType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True, as for the collection.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Accepts any object; only the tag marks it as a single scenario.
         Dim res As Result = New Result(o)
         ' Stamps the singular id, overwriting the constructor's TypeId.
         res.TypeId = Excel.ExcelScenarioType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' The base's answer is returned unchanged.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Read by ExcelScenariosType.DefaultMemberType, so a change here also changes that
            ' collection's declared item kind.
            Return "excel.scenario"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel Scenario"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Series collection. Item typing comes from the base class, not from ExcelSeriesType.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelSeriesCollectionType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.seriescollection", 22 characters, for every instance.
            Return Excel.ExcelSeriesCollectionType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Wraps the collection object; its series are not visited.
         Dim res As Result = New Result(o)
         ' Tags the collection. Items are not declared as "excel.series" anywhere in this class.
         res.TypeId = Excel.ExcelSeriesCollectionType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' Forwards unchanged to the base.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Begins with "excel.series", the id of the single series kind, so only a whole-string
            ' comparison tells the two apart.
            Return "excel.seriescollection"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel SeriesCollection"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Series lines kind, a plain reference type.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelSeriesLinesType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.serieslines" for every instance.
            Return Excel.ExcelSeriesLinesType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' A new Result wrapping o on each call.
         Dim res As Result = New Result(o)
         ' Stamps "excel.serieslines".
         res.TypeId = Excel.ExcelSeriesLinesType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' The base decides alone.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Seventeen characters, also starting with "excel.series". A prefix match on the
            ' single series id would wrongly include this kind.
            Return "excel.serieslines"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel SeriesLines"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Single series kind, tagged "excel.series". It is distinct from "excel.seriescollection".
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelSeriesType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.series" for every instance.
            Return Excel.ExcelSeriesType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Wraps any object; the tag on the next line is what makes it a single series.
         Dim res As Result = New Result(o)
         ' Overwrites the constructor's TypeId with "excel.series".
         res.TypeId = Excel.ExcelSeriesType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' Forwards unchanged to the base.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Twelve characters and a prefix of both "excel.serieslines" and
            ' "excel.seriescollection". Lookups must compare the whole id.
            Return "excel.series"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel Series"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Server viewable items collection. Item typing comes from the base class.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelServerViewableItemsType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.serverviewableitems", 25 characters, for every instance.
            Return Excel.ExcelServerViewableItemsType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Wraps the collection; no items are wrapped here.
         Dim res As Result = New Result(o)
         ' Tags the collection. This class declares no element kind for it.
         res.TypeId = Excel.ExcelServerViewableItemsType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' The base's answer passes through unchanged.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' All lowercase, although the Name has three capitalised words; the Id carries no word
            ' breaks at all.
            Return "excel.serverviewableitems"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel ServerViewableItems"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Shadow format kind, a plain reference type.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelShadowFormatType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.shadowformat" for every instance.
            Return Excel.ExcelShadowFormatType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' A new Result wrapping o.
         Dim res As Result = New Result(o)
         ' Stamps "excel.shadowformat".
         res.TypeId = Excel.ExcelShadowFormatType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' Forwards unchanged to the base.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Eighteen characters.
            Return "excel.shadowformat"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel ShadowFormat"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Shape nodes collection. Item typing comes from the base class.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelShapeNodesType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.shapenodes" for every instance.
            Return Excel.ExcelShapeNodesType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Wraps the collection; its nodes are not wrapped here.
         Dim res As Result = New Result(o)
         ' Tags the collection; no element kind is declared in this class.
         res.TypeId = Excel.ExcelShapeNodesType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' The base alone decides.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Sixteen characters; "excel.shapenode" is the same minus the final "s", and both
            ' begin with "excel.shape".
            Return "excel.shapenodes"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel ShapeNodes"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Single shape node kind.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelShapeNodeType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.shapenode" for every instance.
            Return Excel.ExcelShapeNodeType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Accepts any object; the tag marks it as a single node.
         Dim res As Result = New Result(o)
         ' Stamps the singular id.
         res.TypeId = Excel.ExcelShapeNodeType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' Forwards unchanged to the base.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Fifteen characters and a prefix of "excel.shapenodes".
            Return "excel.shapenode"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel ShapeNode"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Shape range kind. It has no default member override and is tagged separately from
   ''' "excel.shapes".
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelShapeRangeType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.shaperange" for every instance.
            Return Excel.ExcelShapeRangeType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' A new Result wrapping o.
         Dim res As Result = New Result(o)
         ' Stamps "excel.shaperange". A shape range wrapped through ExcelShapesType.Result would
         ' be tagged "excel.shapes" instead.
         res.TypeId = Excel.ExcelShapeRangeType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' The base decides; no check here tells a shape range from a shapes collection.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Sixteen characters, sharing the "excel.shape" prefix with four other ids in this
            ' file.
            Return "excel.shaperange"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel ShapeRange"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Shapes collection. Item typing comes from the base class.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelShapesType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.shapes" for every instance.
            Return Excel.ExcelShapesType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Wraps the shapes collection without visiting its members.
         Dim res As Result = New Result(o)
         ' Tags the collection "excel.shapes".
         res.TypeId = Excel.ExcelShapesType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' Forwards unchanged to the base.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Twelve characters; one more than "excel.shape", the single shape id.
            Return "excel.shapes"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel Shapes"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Single shape kind, tagged "excel.shape".
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelShapeType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.shape" for every instance.
            Return Excel.ExcelShapeType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Accepts any object; only the tag makes it a single shape.
         Dim res As Result = New Result(o)
         ' Stamps "excel.shape".
         res.TypeId = Excel.ExcelShapeType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' The base's answer is returned unchanged.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Eleven characters, and a prefix of "excel.shapes", "excel.shapenode",
            ' "excel.shapenodes" and "excel.shaperange". Prefix matching on it would catch all
            ' five kinds.
            Return "excel.shape"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel Shape"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Sheets collection. Item typing comes from the base class.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelSheetsType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.sheets" for every instance.
            Return Excel.ExcelSheetsType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Wraps the sheets collection.
         Dim res As Result = New Result(o)
         ' Tags it "excel.sheets"; no element kind is declared here.
         res.TypeId = Excel.ExcelSheetsType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' Forwards unchanged to the base.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Twelve characters.
            Return "excel.sheets"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel Sheets"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Sheet views collection. Item typing comes from the base class.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelSheetViewsType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.sheetviews" for every instance.
            Return Excel.ExcelSheetViewsType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Wraps the collection without visiting its views.
         Dim res As Result = New Result(o)
         ' Stamps "excel.sheetviews".
         res.TypeId = Excel.ExcelSheetViewsType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' The base alone decides.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Sixteen characters; it does not begin with "excel.sheets", so it and the sheets id
            ' share only "excel.sheet".
            Return "excel.sheetviews"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel SheetViews"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Smart tag actions collection whose items are declared as ExcelSmartTagActionType.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelSmartTagActionsType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.smarttagactions" for every instance.
            Return Excel.ExcelSmartTagActionsType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Wraps the actions collection; individual actions are not wrapped here.
         Dim res As Result = New Result(o)
         ' Tags the collection; items are declared through DefaultMemberType below.
         res.TypeId = Excel.ExcelSmartTagActionsType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' Forwards unchanged, as the single action kind also does.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Twenty-one characters; the element kind "excel.smarttagaction" is one shorter.
            Return "excel.smarttagactions"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel SmartTagActions"
         End Get
      End Property

#End Region


      ''' <summary>
      ''' Shared "excel.item" member name for indexed access to the actions.
      ''' </summary>
      Public Overrides ReadOnly Property DefaultMember As String
         Get
            ' Same literal as the other collection overrides, typed out again here.
            Return "excel.item"
         End Get
      End Property

      ''' <summary>
      ''' Elements are typed as ExcelSmartTagActionType through its shared Id.
      ''' </summary>
      Public Overrides ReadOnly Property DefaultMemberType As String
         Get
            ' Currently "excel.smarttagaction", read fresh on each access.
            Return ExcelSmartTagActionType.Id
         End Get
      End Property

   End Class

   ''' <summary>
   ''' Single smart tag action kind, the element type of ExcelSmartTagActionsType.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelSmartTagActionType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.smarttagaction", matching what ExcelSmartTagActionsType declares for
            ' its items.
            Return Excel.ExcelSmartTagActionType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Accepts any object; the tag marks it as a single action.
         Dim res As Result = New Result(o)
         ' Stamps the singular id over the constructor's TypeId.
         res.TypeId = Excel.ExcelSmartTagActionType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' The base's answer passes through unchanged.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Read by ExcelSmartTagActionsType.DefaultMemberType, so changing it also changes that
            ' collection's declared item kind.
            Return "excel.smarttagaction"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel SmartTagAction"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Smart tag options kind. It has no default member override.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelSmartTagOptionsType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.smarttagoptions" for every instance.
            Return Excel.ExcelSmartTagOptionsType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' A new Result wrapping o.
         Dim res As Result = New Result(o)
         ' Stamps "excel.smarttagoptions".
         res.TypeId = Excel.ExcelSmartTagOptionsType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' Forwards unchanged to the base.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Twenty-one characters, the same length as "excel.smarttagactions". The two differ
            ' only after the shared "excel.smarttag" prefix.
            Return "excel.smarttagoptions"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel SmartTagOptions"
         End Get
      End Property

#End Region


   End Class

   ''' <summary>
   ''' Smart tag recognizers collection whose items are declared by ExcelSmartTagRecognizerType's
   ''' Id.
   ''' </summary>
   <System.ComponentModel.Composition.Export(GetType(IResultType))> _
   Public Class ExcelSmartTagRecognizersType
      Inherits AbstractExcelResultType

#Region "Properties"
      Public Overrides ReadOnly Property TypeId As String
         Get
            ' Returns "excel.smarttagrecognizers", 25 characters, for every instance.
            Return Excel.ExcelSmartTagRecognizersType.Id
         End Get
      End Property

      Public Overrides ReadOnly Property IsReferenceType As Boolean
         Get
            ' Constant True.
            Return True
         End Get
      End Property

#End Region

#Region "Methods"
      Public Shared Function Result(ByVal o As Object) As Result
         ' Wraps the recognizers collection without visiting its members.
         Dim res As Result = New Result(o)
         ' Tags the collection; the item kind comes from DefaultMemberType below.
         res.TypeId = Excel.ExcelSmartTagRecognizersType.Id
         Return res
      End Function
      Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
         ' Forwards unchanged to the base.
         Return MyBase.IsTypeFor(obj)

      End Function


      Public Shared ReadOnly Property Id As String
         Get
            ' Starts with "excel.smarttag", as three other ids here do. Lookups must compare the
            ' whole id.
            Return "excel.smarttagrecognizers"
         End Get
      End Property

      Public Overrides ReadOnly Property Name As String
         Get
            ' Display text only.
            Return "Excel SmartTagRecognizers"
         End Get
      End Property

#End Region


      ''' <summary>
      ''' Shared "excel.item" member name for indexed access to the recognizers.
      ''' </summary>
      Public Overrides ReadOnly Property DefaultMember As String
         Get
            ' Same literal again, so this collection is indexed through the same member name as
            ' the others.
            Return "excel.item"
         End Get
      End Property

      ''' <summary>
      ''' Element kind is named by ExcelSmartTagRecognizerType.Id rather than by a literal, so it
      ''' follows that class's identifier.
      ''' </summary>
      Public Overrides ReadOnly Property DefaultMemberType As String
         Get
            ' Evaluated on each read, so the declared item kind is whatever
            ' ExcelSmartTagRecognizerType.Id returns at that moment.
            Return ExcelSmartTagRecognizerType.Id
         End Get
      End Property

   End Class


End Namespace
