/*
 * Static helpers behind XML expressions: they read or write the value or an attribute of the first
 * element in a sequence, create attributes, and strip redundant namespace declarations.
 * CreateNamespaceAttribute tags each declaration with its XNamespace as an annotation.
 * RemoveNamespaceAttributes acts only on declarations carrying that tag. It drops a declaration
 * whose prefix is already in scope with the same namespace, and moves unseen ones into a
 * caller-supplied list. RemoveNamespaceAttributesClosure stores those three inputs so the same
 * removal can be applied element by element.
 */
namespace cydanor_registrierung.My {
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.Xml.Linq;
    using System.Runtime.CompilerServices;
    using System.ComponentModel;
    
    
    [DebuggerNonUserCode()]
    [EditorBrowsable(EditorBrowsableState.Never)]
    internal sealed partial class InternalXmlHelper {
        
        [EditorBrowsable(EditorBrowsableState.Never)]
        private InternalXmlHelper() {
        }
        
        /// <summary>
        /// Only the first element counts; an empty sequence yields null.
        /// </summary>
        [SpecialName()]
        public static string get_Value(IEnumerable<XElement> source) {
            foreach (XElement value in source) {
                return value.Value;
            }
            return null;
        }
        
        /// <summary>
        /// Sets only the first element; an empty sequence leaves everything unchanged.
        /// </summary>
        [SpecialName()]
        public static void set_Value(IEnumerable<XElement> source, string value) {
            foreach (XElement el in source) {
                el.Value = value;
                break;
            }
        }
        
        /// <summary>
        /// The explicit string conversion of a null XAttribute yields null, so both an empty
        /// sequence and a missing attribute return null.
        /// </summary>
        [SpecialName()]
        public static string get_AttributeValue(IEnumerable<XElement> source, XName name) {
            foreach (XElement value in source) {
                return ((string)(value.Attribute(name)));
            }
            return null;
        }
        
        /// <summary>
        /// Only the first element is changed; passing null removes the attribute, as
        /// XElement.SetAttributeValue does.
        /// </summary>
        [SpecialName()]
        public static void set_AttributeValue(IEnumerable<XElement> source, XName name, string value) {
            foreach (XElement el in source) {
                el.SetAttributeValue(name, value);
                break;
            }
        }
        
        [SpecialName()]
        public static string get_AttributeValue(XElement source, XName name) {
            return ((string)(source.Attribute(name)));
        }
        
        [SpecialName()]
        public static void set_AttributeValue(XElement source, XName name, string value) {
            source.SetAttributeValue(name, value);
        }
        
        /// <summary>
        /// A null value yields no attribute rather than an attribute with an empty value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public static XAttribute CreateAttribute(XName name, object value) {
            if ((value == null)) {
                return null;
            }
            return new XAttribute(name, value);
        }
        
        /// <summary>
        /// The XNamespace annotation is what RemoveNamespaceAttributes looks for; declarations
        /// created without it are never removed or moved.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public static XAttribute CreateNamespaceAttribute(XName name, XNamespace ns) {
            XAttribute a = new XAttribute(name, ns.NamespaceName);
            a.AddAnnotation(ns);
            return a;
        }
        
        /// <summary>
        /// Holds the prefixes, namespaces and collected-attribute list so one removal pass can be
        /// used as a per-item delegate over a sequence.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [DebuggerNonUserCode()]
        private sealed class RemoveNamespaceAttributesClosure {
            
            private readonly string[] m_inScopePrefixes;
            
            private readonly XNamespace[] m_inScopeNs;
            
            private readonly List<XAttribute> m_attributes;
            
            [EditorBrowsable(EditorBrowsableState.Never)]
            internal RemoveNamespaceAttributesClosure(string[] inScopePrefixes, XNamespace[] inScopeNs, List<XAttribute> attributes) {
                this.m_inScopePrefixes = inScopePrefixes;
                this.m_inScopeNs = inScopeNs;
                this.m_attributes = attributes;
            }
            
            [EditorBrowsable(EditorBrowsableState.Never)]
            internal XElement ProcessXElement(XElement elem) {
                return InternalXmlHelper.RemoveNamespaceAttributes(this.m_inScopePrefixes, this.m_inScopeNs, this.m_attributes, elem);
            }
            
            /// <summary>
            /// Non-element items such as text are returned untouched.
            /// </summary>
            [EditorBrowsable(EditorBrowsableState.Never)]
            internal object ProcessObject(object obj) {
                XElement elem = (obj as XElement);
                if ((elem != null)) {
                    return InternalXmlHelper.RemoveNamespaceAttributes(this.m_inScopePrefixes, this.m_inScopeNs, this.m_attributes, elem);
                }
                return obj;
            }
        }
        
        /// <summary>
        /// Dispatches by runtime type: elements go to the XElement overload, other enumerables to
        /// the IEnumerable overload, and anything else, including null, is returned as is.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public static object RemoveNamespaceAttributes(string[] inScopePrefixes, XNamespace[] inScopeNs, List<XAttribute> attributes, object obj) {
            if ((obj != null)) {
                XElement el = (obj as XElement);
                if ((el != null)) {
                    return InternalXmlHelper.RemoveNamespaceAttributes(inScopePrefixes, inScopeNs, attributes, el);
                }
                IEnumerable ie = (obj as IEnumerable);
                if ((ie != null)) {
                    return InternalXmlHelper.RemoveNamespaceAttributes(inScopePrefixes, inScopeNs, attributes, ie);
                }
            }
            return obj;
        }
        
        [EditorBrowsable(EditorBrowsableState.Never)]
        public static XElement RemoveNamespaceAttributes(string[] inScopePrefixes, XNamespace[] inScopeNs, List<XAttribute> attributes, XElement e) {
            if ((e != null)) {
                // next is read first because Remove detaches a, after which its NextAttribute no
                // longer points into this element.
                for (XAttribute a = e.FirstAttribute; (a != null); ) {
                    XAttribute next = a.NextAttribute;
                    if (a.IsNamespaceDeclaration) {
                        XNamespace ns = a.Annotation<XNamespace>();
                        string p = a.Name.LocalName;
                        if ((ns != null)) {
                            if (((inScopePrefixes != null) 
                                        && (inScopeNs != null))) {
                                // inScopePrefixes and inScopeNs are parallel arrays read at the
                                // same index.
                                int k = (inScopePrefixes.Length - 1);
                                for (int i = 0; (i <= k); i = (i + 1)) {
                                    string prefix = inScopePrefixes[i];
                                    XNamespace inScope = inScopeNs[i];
                                    // The first matching prefix decides: with the same namespace
                                    // the declaration is redundant and removed; with a different
                                    // one it stays on the element. Either way a becomes null, so
                                    // no later step touches it.
                                    if (p.Equals(prefix)) {
                                        if ((ns == inScope)) {
                                            a.Remove();
                                        }
                                        a = null;
                                        break;
                                    }
                                }
                            }
                            // Example: with prefix "p" in scope as ns1, xmlns:p=ns1 is removed and
                            // xmlns:p=ns2 stays. xmlns:q=ns3 reaches this point and is checked
                            // against the list.
                            if ((a != null)) {
                                if ((attributes != null)) {
                                    int k0 = (attributes.Count - 1);
                                    for (int i0 = 0; (i0 <= k0); i0 = (i0 + 1)) {
                                        XAttribute attr = attributes[i0];
                                        string name = attr.Name.LocalName;
                                        XNamespace value = attr.Annotation<XNamespace>();
                                        if ((value != null)) {
                                            if (p.Equals(name)) {
                                                if ((ns == value)) {
                                                    a.Remove();
                                                }
                                                a = null;
                                                break;
                                            }
                                        }
                                    }
                                }
                                // An unseen prefix is detached and appended to attributes. A later
                                // element declaring the same prefix and namespace then matches in
                                // the loop above and loses its copy.
                                if ((a != null)) {
                                    a.Remove();
                                    attributes.Add(a);
                                }
                            }
                        }
                    }
                    a = next;
                }
            }
            return e;
        }
    }
}
