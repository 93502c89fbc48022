/*
 * Defines custom attributes that attach XML-documentation text to code elements as metadata. The
 * text covers summary, remarks, param, returns, value, example, exception and include entries,
 * plus one attribute that combines several of these and one that marks an assembly or class for
 * skeleton generation. Each class only stores data: its constructors copy arguments into private
 * fields, and its properties read or replace those fields. Nothing here parses or writes XML. The
 * attributes document one another with VBXC_Summary and VBXC_Param, so their own declarations show
 * the intended usage, while each AttributeUsage line limits where the attribute may appear and
 * whether it may repeat.
 */
using System;

using System.IO;
using System.ComponentModel;
using System.Xml.XPath;

namespace Welvevik.VB.Comments
{
	#region "   Basic Attributes "

		/// <summary>
		/// Any target is allowed, but only one instance per element, and Inherited = false keeps it
		/// from being reported on derived classes or overriding members.
		/// </summary>
		[AttributeUsage(AttributeTargets.All, Inherited = false, AllowMultiple = false)]
		[VBXmlComment("Create a new VBXmlComment, This object is a shortcut to creating a Summary and Remarks Separately. You can also set if the class is Thread Safe.")]
		public class VBXmlCommentAttribute : Attribute
		{

			/// <summary>
			/// These three fields start as empty strings and false in every constructor before any
			/// argument is applied.
			/// </summary>
			private string m_summary;
			private string m_remarks;
			private bool m_ThreadSafe;

            [VBXC_Summary("Get the Summary of the object.")]
            public string Summary
            {
                get
                {
                    return m_summary;
                }
                set
                {
                    m_summary = value;
                }
            }

            [VBXC_Summary("Get the Remarks of the object.")]
            public string Remarks
            {
                get
                {
                    return m_remarks;
                }
                set
                {
                    m_remarks = value;
                }
            }

			/// <summary>
			/// Leaves both texts empty and the thread-safe flag false, so [VBXmlComment] can be
			/// written bare and Summary or Remarks filled through named arguments, since both
			/// properties are public and writable.
			/// </summary>
			[VBXC_Summary("Create a new Comment Attribute with just a summary attribute.")]
			public VBXmlCommentAttribute()
			{
				m_summary = "";
				m_remarks = "";
				m_ThreadSafe = false;
			}

			[VBXC_Summary("Create a new Comment Attribute with just a summary attribute.")]
			public VBXmlCommentAttribute([VBXC_Param("The Item Summary.")] string summary)
			{
				// The defaults are assigned first so that any value this overload does not take
				// keeps its empty or false state. A null summary argument then replaces the empty
				// string with null.
				m_summary = "";
				m_remarks = "";
				m_ThreadSafe = false;
				m_summary = summary;
			}

			/// <summary>
			/// Given two strings, the compiler chooses this overload over the (string, bool) one by
			/// argument type, so [VBXmlComment("a", "b")] sets remarks, while [VBXmlComment("a",
			/// true)] goes to the next constructor.
			/// </summary>
			[VBXC_Summary("Create a new Comment Attribute with just a summary attribute.")]
			public VBXmlCommentAttribute([VBXC_Param("The Item Summary.")] string summary, [VBXC_Param("The Item Remarks.")] string remarks)
			{
				m_summary = "";
				m_remarks = "";
				m_ThreadSafe = false;
				m_summary = summary;
				m_remarks = remarks;
			}


			[VBXC_Summary("Create a new Comment Attribute with just a summary attribute.")]
			public VBXmlCommentAttribute([VBXC_Param("The Item Summary.")] string summary, [VBXC_Param("Is the class Thread Safe.")] bool threadSafe)
			{
				// Remarks keeps its empty default here, so [VBXmlComment("Queue", true)] yields
				// Summary "Queue", Remarks "" and the thread-safe flag true.
				m_summary = "";
				m_remarks = "";
				m_ThreadSafe = false;
				m_summary = summary;
				m_ThreadSafe = threadSafe;
			}


			[VBXC_Summary("Create a new Comment Attribute with just a summary attribute.")]
			public VBXmlCommentAttribute([VBXC_Param("The Item Summary.")] string summary, [VBXC_Param("The Item Remarks.")] string remarks, [VBXC_Param("Is the class Thread Safe.")] bool threadSafe)
			{
				// Supplies all three values, and each default written just above is overwritten.
				m_summary = "";
				m_remarks = "";
				m_ThreadSafe = false;
				m_summary = summary;
				m_remarks = remarks;
				m_ThreadSafe = threadSafe;
			}
		}

#endregion

#region "   Generation Attributes "
		/// <summary>
		/// Only assemblies and classes may carry it, once each.
		/// </summary>
		[VBXC_Summary("Future Use. Will reverse engineer an assembly to create an XML Comment File")]      
		[AttributeUsage(AttributeTargets.Assembly | AttributeTargets.Class, Inherited = false, AllowMultiple = false)]
		public class VBXmlIncludeSkeletonAttribute : Attribute
		{


			/// <summary>
			/// Kept exactly as passed, with no quote trimming, unlike the file name in the include
			/// attribute.
			/// </summary>
			private string m_ReletivePath;
			private bool m_PrivateMethods;
			private bool m_PublicMethods;




            [VBXC_Summary("Get or set the Reletive path to the xml document.")]
            public string ReletivePath
            {
                get
                {
                    return m_ReletivePath;
                }
                set
                {
                    m_ReletivePath = value;
                }
            }


            [VBXC_Summary("Set if the public Methods should be processed.")]
            public bool PublicMethods
            {
                get
                {
                    return m_PublicMethods;
                }
                set
                {
                    m_PublicMethods = value;
                }
            }

            [VBXC_Summary("Set if the private Methods should be processed.")]
            public bool PrivateMethods
            {
                get
                {
                    return m_PrivateMethods;
                }
                set
                {
                    m_PrivateMethods = value;
                }
            }


			/// <summary>
			/// Defaults to processing public methods and skipping private ones, so ("docs.xml")
			/// gives PublicMethods true and PrivateMethods false.
			/// </summary>
			[VBXC_Summary("Create a new Skeleton attribute.")]
            public VBXmlIncludeSkeletonAttribute(string ReletivePath)
			{
				m_PrivateMethods = false;
				m_PublicMethods = true;
				m_ReletivePath = ReletivePath;
			}

			[VBXC_Summary("Create a new Skeleton attribute.")]
            public VBXmlIncludeSkeletonAttribute([VBXC_Param("The Relative path to the document.")] string ReletivePath, [VBXC_Param("Set if the public Methods should be processed.")] bool publicMethods)
			{
				// The defaults are set before the argument, so the private flag stays false unless
				// the three-argument overload is used.
				m_PrivateMethods = false;
				m_PublicMethods = true;
				m_ReletivePath = ReletivePath;
				m_PublicMethods = publicMethods;
			}

			[VBXC_Summary("Create a new Skeleton attribute.")]
            public VBXmlIncludeSkeletonAttribute([VBXC_Param("The Relative path to the document.")] string ReletivePath, [VBXC_Param("Set if the public Methods should be processed.")] bool publicMethods, [VBXC_Param("Set if the private Methods should be processed.")] bool privateMethods)
			{
				// All three values come from the caller, so ("docs.xml", false, true) selects
				// private methods only.
				m_PrivateMethods = false;
				m_PublicMethods = true;
				m_ReletivePath = ReletivePath;
				m_PublicMethods = publicMethods;
				m_PrivateMethods = privateMethods;
			}

		}

#endregion

#region "   Tags "
		/// <summary>
		/// AllowMultiple is true, so one element can carry several example entries, each with its
		/// own description.
		/// </summary>
		[VBXC_Summary("Create a new 'example' attribute.")]
		[AttributeUsage(AttributeTargets.All, Inherited = false, AllowMultiple = true)]
		public class VBXC_ExampleAttribute : Attribute
		{

			private string m_description;
            [VBXC_Summary("Get or set the description.")]
            public string Description
            {
                get
                {
                    return m_description;
                }
                set
                {
                    m_description = value;
                }
            }


			[VBXC_Summary("Create a new 'example' attribute.")]
            public VBXC_ExampleAttribute([VBXC_Param("The description to place inside the 'example' tag.")] string description)
			{
				// This constructor is used to set Description property of the attribute class.
				m_description = description;
			}
		}

		/// <summary>
		/// Allowed on classes, constructors, methods, properties, events and delegates, and
		/// repeatable so each thrown exception can have its own entry.
		/// </summary>
		[VBXC_Summary("Create a new 'exception' attribute.")]
		[AttributeUsage(AttributeTargets.Class | AttributeTargets.Constructor | AttributeTargets.Method | AttributeTargets.Property | AttributeTargets.Event | AttributeTargets.Delegate, Inherited = false, AllowMultiple = true)]
		public class VBXC_ExceptionAttribute : Attribute
		{
			/// <summary>
			/// Holds the exception reference text as given and is never checked against real types
			/// here.
			/// </summary>
			private string m_member;
			private string m_description;


            [VBXC_Summary("Get or Set the Member.")]
            public string Member
            {
                get
                {
                    return m_member;
                }
                set
                {
                    m_member = value;
                }
            }


            [VBXC_Summary("Get or Set the Description.")]
            public string Description
            {
                get
                {
                    return m_description;
                }
                set
                {
                    m_description = value;
                }
            }


			[VBXC_Summary("Create a new 'exception' attribute.")]
			public VBXC_ExceptionAttribute([VBXC_Param("A reference to an exception that is available from the current compilation environment.")] string member)
			{
				// current is this same instance, so Description returns the field just set to "".
				// For example, ("ArgumentException") ends with Member "ArgumentException" and
				// Description "".
				VBXC_ExceptionAttribute current = this;
				m_member = "";
				m_description = "";
				m_member = member;
				m_description = current.Description;
			}


			/// <summary>
			/// Use this overload to give the exception text in the same attribute. The one-argument
			/// form leaves it empty unless Description is set as a named argument.
			/// </summary>
			[VBXC_Summary("Create a new 'exception' attribute.")]
			public VBXC_ExceptionAttribute([VBXC_Param("A reference to an exception that is available from the current compilation environment.")] string member, [VBXC_Param("A description to show for the exception.")] string description)
			{
				m_member = "";
				m_description = "";
				m_member = member;
				m_description = description;
			}

		}

		/// <summary>
		/// Only one include is allowed per element. FileName, TagPath, Name and ID are read-write,
		/// so they can also be set after construction.
		/// </summary>
		[VBXC_Summary("Create a new 'include' attribute. Not complete")]
		[AttributeUsage(AttributeTargets.All, Inherited = false, AllowMultiple = false)]
		public class VBXC_IncludeAttribute : Attribute
		{
			/// <summary>
			/// Stored with any surrounding single quotes removed, as the constructor trims them.
			/// </summary>
			private string m_filename;
			//: The filename in VBXC_Include
			private string m_tagPath;
			//: The tagPath in VBXC_Include
			private string m_name;
			//: The name in VBXC_Include
			private string m_id;


            //: The id in VBXC_Include
            [VBXC_Summary("Get or set the Filename.")]
            public string FileName
            {
                get
                {
                    return m_filename;
                }
                set
                {
                    m_filename = value;
                }
            }


            [VBXC_Summary("Get or set the Tagpath.")]
            public string TagPath
            {
                get
                {
                    return m_tagPath;
                }
                set
                {
                    m_tagPath = value;
                }
            }


            [VBXC_Summary("Get or set the name of the tag to search for.")]
            public string Name
            {
                get
                {
                    return m_name;
                }
                set
                {
                    m_name = value;
                }
            }


            [VBXC_Summary("Get or set the id to search for.")]
            public string ID
            {
                get
                {
                    return m_id;
                }
                set
                {
                    m_id = value;
                }
            }


			[VBXC_Summary("Create a new 'include' attribute.")]
			public VBXC_IncludeAttribute([VBXC_Param("The name of the file containing the documentation.")] string filename, [VBXC_Param("The path of the tags in filename that leads to the tag name.")] string tagPath, [VBXC_Param("The name specifier in the tag that precedes the comments; name will have an id.")] string name, [VBXC_Param("The id for the tag that precedes the comments.")] string id)
			{
				// Convert.ToChar on a one-character string returns that character, giving the
				// single-quote and double-quote characters used for trimming.
				char setQuote = Convert.ToChar("'");
				char dblQuote = Convert.ToChar("\"");
				// TrimStart and TrimEnd remove every repeated leading or trailing quote, so
				// "'docs.xml'" and "''docs.xml''" both become docs.xml. A null filename throws
				// NullReferenceException at this point.
				string trimmed = filename.TrimStart(setQuote);
				trimmed = trimmed.TrimEnd(setQuote);
				m_filename = trimmed;
				// tagPath is trimmed the same way, for example "'doc/members'" becomes
				// doc/members. Quotes inside the path are kept.
				trimmed = tagPath.TrimStart(setQuote);
				trimmed = trimmed.TrimEnd(setQuote);
				m_tagPath = trimmed;
				// name is stored unchanged, with no trimming, so a null name is accepted.
				m_name = name;

				// id is trimmed of double quotes rather than single ones, so "\"intro\"" becomes
				// intro. A null id throws here after the other fields are already assigned.
				trimmed = id.TrimStart(dblQuote);
				trimmed = trimmed.TrimEnd(dblQuote);
				m_id = trimmed;
			}

		}

		/// <summary>
		/// The Parameter target lets this attribute sit directly before a parameter, as this file
		/// does throughout. Method targets take the named form instead, and AllowMultiple is true
		/// so a method can list every parameter.
		/// </summary>
		[VBXC_Summary("Create a new 'param' attribute.")]
		[AttributeUsage(AttributeTargets.Constructor | AttributeTargets.Method | AttributeTargets.Property | AttributeTargets.Event | AttributeTargets.Parameter | AttributeTargets.Delegate, Inherited = false, AllowMultiple = true)]
		public class VBXC_ParamAttribute : Attribute
		{
			private string m_name;
			private string m_description;

            [VBXC_Summary("Get or set the Name.")]
            public string Name
            {
                get
                {
                    return m_name;
                }
                set
                {
                    m_name = value;
                }
            }

            [VBXC_Summary("Get or set the description.")]
            public string Description
            {
                get
                {
                    return m_description;
                }
                set
                {
                    m_description = value;
                }
            }



			/// <summary>
			/// Private, so attribute syntax cannot call it. It only sets both texts to empty
			/// strings.
			/// </summary>
			private VBXC_ParamAttribute()
			{
				m_name = "";
				m_description = "";
			}

			[VBXC_Summary("Create a new 'param' element.")]
			public VBXC_ParamAttribute([VBXC_Param("The description you wish to show in the parameter.")] string description)
			{
				m_name = "";
				m_description = "";
				m_description = description;
			}


			/// <summary>
			/// The name identifies which parameter the text belongs to when the attribute is placed
			/// on the method rather than the parameter.
			/// </summary>
			[VBXC_Summary("Create a new 'param' element.")]
			public VBXC_ParamAttribute([VBXC_Param("The name of the parameter to set. This is only used if you are applying this attribute to the method and not before the parameter itself.")] string name, [VBXC_Param("The description you wish to show in the parameter.")] string description)
			{
				m_name = "";
				m_description = "";
				m_name = name;
				m_description = description;
			}

		}

		/// <summary>
		/// Repeatable, unlike summary, so several remarks blocks can be attached to one element.
		/// </summary>
		[VBXC_Summary("Create a new 'remarks' attribute.")]
		[AttributeUsage(AttributeTargets.All, Inherited = false, AllowMultiple = true)]
		public class VBXC_RemarksAttribute : Attribute
		{
			private string m_description;

            [VBXC_Summary("Get or set the description.")]
            public string Description
            {
                get
                {
                    return m_description;
                }
                set
                {
                    m_description = value;
                }
            }


			[VBXC_Summary("Create a new 'remarks' attribute.")]
			public VBXC_RemarksAttribute([VBXC_Param("The description you wish to show in the 'remarks' tag.")] string description)
			{
				// This constructor is used to set Description property of the attribute class.
				m_description = description;
			}

		}

		/// <summary>
		/// Includes the ReturnValue target, so it can be written as [return: VBXC_Returns(...)] as
		/// well as on the member. Only one instance is allowed per target.
		/// </summary>
		[VBXC_Summary("Create a new 'returns' attribute.")]
		[AttributeUsage(AttributeTargets.Method | AttributeTargets.Property | AttributeTargets.Event | AttributeTargets.ReturnValue, Inherited = false, AllowMultiple = false)]
		public class VBXC_ReturnsAttribute : Attribute
		{
			private string m_description;


            [VBXC_Summary("Get or set the description.")]
            public string Description
            {
                get
                {
                    return m_description;
                }
                set
                {
                    m_description = value;
                }
            }


			[VBXC_Summary("Create a new 'returns' attribute.")]
			public VBXC_ReturnsAttribute([VBXC_Param("The description you wish to show in the 'returns' tag.")] string description)
			{
				// This constructor is used to set Description property of the attribute class.
				m_description = description;
			}

		}

		/// <summary>
		/// One summary per element on any target. Every type and member in this file carries one.
		/// </summary>
		[VBXC_Summary("Create a new 'summary' attribute.")]
		[AttributeUsage(AttributeTargets.All, Inherited = false, AllowMultiple = false)]
		public class VBXC_SummaryAttribute : Attribute
		{
			private string m_description;

            [VBXC_Summary("Get or set the Description of the summary tag.")]
            public string Description
            {
                get
                {
                    return m_description;
                }
                set
                {
                    m_description = value;
                }
            }


			[VBXC_Summary("Create a new Summary tag")]
			public VBXC_SummaryAttribute([VBXC_Param("The description you wish to show in the 'summary' tag.")] string description)
			{
				// This constructor is used to set Description property of the attribute class.
				m_description = description;
			}
		}


		/// <summary>
		/// Restricted to properties, once each, and the text is exposed as PropertyDescription
		/// rather than Description.
		/// </summary>
		[VBXC_Summary("Create a new 'value' attribute.")]
		[AttributeUsage(AttributeTargets.Property, Inherited = false, AllowMultiple = false)]
		public class VBXC_ValueAttribute : Attribute
		{

			private string m_propertydescription;

            [VBXC_Summary("Get or set the PropertyDescription.")]
            public string PropertyDescription
            {
                get
                {
                    return m_propertydescription;
                }
                set
                {
                    m_propertydescription = value;
                }
            }


			[VBXC_Summary("Create a new 'value' attribute.")]
			public VBXC_ValueAttribute([VBXC_Param("The description you wish to show in the 'value' tag.")] string propertydescription)
			{
				// This constructor is used to set PropertyDescription property of the attribute class.
				m_propertydescription = propertydescription;
			}
		}
#endregion

}
