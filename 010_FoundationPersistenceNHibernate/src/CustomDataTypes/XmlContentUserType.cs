/*
 * NHibernate user type that maps XmlContent to an XML column through NHibernate's XDoc type.
 * Reading loads the column as an XDocument and keeps its unformatted string in a new XmlContent.
 * Writing passes the content's Document to the XDoc type. Because the type is mutable, DeepCopy
 * builds a separate XmlContent, and Equals compares snapshots by their Content string. Every
 * member routes its argument through GetObjectType, which lets null through and rejects any other
 * type.
 */
using System;
using System.Data;
using System.Xml.Linq;
using Foundation.Core.DataType;
using NHibernate;
using NHibernate.SqlTypes;
using NHibernate.UserTypes;
using NHibernate.Engine;
using System.Data.Common;

namespace Foundation.Persistence.NHibernate.CustomDataTypes
{
    public class XmlContentUserType : IUserType
	{
        public object Assemble(object cached, object owner)
        {
            // Assemble and Disassemble only check the type and return the same instance, so cache
            // entries point at the live object.
            return this.GetObjectType(cached);
        }

        public object DeepCopy(object value)
        {
            // The copy is a new object holding the same Content string, so later changes to the
            // entity's instance do not reach the snapshot.
            var contentObj = this.GetObjectType(value);
            return contentObj != null ? new XmlContent { Content = contentObj.Content } : null;
        }

        public object Disassemble(object value)
        {
            return this.GetObjectType(value);
        }

        public new bool Equals(object x, object y)
        {
            var contentObjX = this.GetObjectType(x);
            var contentObjY = this.GetObjectType(y);

            // Two nulls are equal, so a value left null counts as unchanged; null and a value are not.
            if (contentObjX == null || contentObjY == null)
            {
                return contentObjX == null && contentObjY == null;
            }

            if (ReferenceEquals(contentObjX, contentObjY))
            {
                return true;
            }

            // Text is compared ordinally, so two documents that differ only in whitespace or
            // attribute order count as different.
            return contentObjX.Content == contentObjY.Content;
        }

        public int GetHashCode(object x)
        {
            var contentObj = this.GetObjectType(x);

            return contentObj != null ? contentObj.GetHashCode() : 0;
        }

        public bool IsMutable
        {
            get { return true; }
        }

        public object NullSafeGet(DbDataReader rs, string[] names, ISessionImplementor session, object owner)
        {
            var doc = (XDocument)NHibernateUtil.XDoc.NullSafeGet(rs, names[0], session);
            if (doc == null)
            {
                return null;
            }

            // DisableFormatting writes the XML without added indentation or line breaks, for
            // example <a><b/></a>.
            return new XmlContent { Content = doc.ToString(SaveOptions.DisableFormatting) };
        }

        public void NullSafeSet(DbCommand cmd, object value, int index, ISessionImplementor session)
        {
            var contentObj = this.GetObjectType(value);

            // A null XmlContent passes null to the XDoc type instead of reading Document.
            var xdoc = contentObj != null ? contentObj.Document : null;
            NHibernateUtil.XDoc.NullSafeSet(cmd, xdoc, index, session);
        }

        public object Replace(object original, object target, object owner)
        {
            return original;
        }

        public Type ReturnedType
        {
            get { return typeof(XmlContent); }
        }

        public SqlType[] SqlTypes
        {
            get { return new[] { NHibernateUtil.XDoc.SqlType }; }
        }

        /// <summary>
        /// Returns null for null and the same instance for an XmlContent; any other type throws
        /// InvalidCastException.
        /// </summary>
        private XmlContent GetObjectType(object obj)
        {
            if (obj == null)
            {
                return null;
            }

            var contentObj = obj as XmlContent;
            if (contentObj == null)
            {
                throw new InvalidCastException("O objeto informado deveria ser do tipo XmlContent");
            }

            return contentObj;
        }
    
    }
}
