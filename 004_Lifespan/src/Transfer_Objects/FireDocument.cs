/*
 * Wraps a Document so fire-related code reads and sets its fields through forwarding properties,
 * with FireSummaryCode stored in the document's SpecialistCode field. Copying and equality both go
 * through the wrapped Document.
 */
using System;

namespace Lifespan.Transfer_Objects
{
  public  class FireDocument
    {
        
        /// <summary>
        /// Every property below reads and writes this object directly, so replacing it changes what
        /// all of them expose.
        /// </summary>
        public Document InnerDocument;
        
        public string Description { get { return InnerDocument.Description; } set { InnerDocument.Description = value; } }
        public int DocumentCode { get { return InnerDocument.DocumentCode; } set { InnerDocument.DocumentCode = value; } }
        public string Filename { get { return InnerDocument.Filename; } set { InnerDocument.Filename = value; } }
        public string FileType { get { return InnerDocument.FileType; } set { InnerDocument.FileType = value; } }
        public int PropertyCode { get { return InnerDocument.PropertyCode; } set { InnerDocument.PropertyCode = value; } }
        /// <summary>
        /// No separate field backs this value; setting it overwrites InnerDocument.SpecialistCode.
        /// </summary>
        public int FireSummaryCode
        {
            get { return InnerDocument.SpecialistCode; }
            set { InnerDocument.SpecialistCode = value; }
        }
        
        public FireDocument()
        {
            InnerDocument = new Document();
        }

        /// <summary>
        /// Copy Creator i.e. Clone
        /// </summary>
        public FireDocument(FireDocument o)
        {
            // The copy holds Document.Clone's result rather than o's own instance; o must not be
            // null.
            InnerDocument = (Document)o.InnerDocument.Clone();
        }
        public object Clone()
        {
            return new FireDocument(this);
        }
        public override bool Equals(Object obj)
        {
            if (obj == null) return false;
            FireDocument new_object;
            // A failed cast means obj is another type, which counts as unequal instead of
            // throwing.
            try
            {
                new_object = (FireDocument)obj;
            }
            catch
            {
                return false;
            }
            return (this.InnerDocument.Equals(new_object.InnerDocument));

        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
    }
}
