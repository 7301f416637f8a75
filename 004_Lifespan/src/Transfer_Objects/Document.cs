/*
 * Holds three record types, Document, FireTraining and FireSummaryEvent, as public fields that
 * other code fills in and reads. For each type, Clone calls a copy constructor that copies the
 * listed fields one by one. Equals compares the fields in a fixed order and returns false at the
 * first difference. Document can also build a FileInfo under SystemSettings.DocumentPath. It also
 * makes a document's filename unique by adding a time-based prefix, and repeats this while
 * DocumentDao says the name is already stored.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.ComponentModel;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// Summary description for Document.
    /// </summary> 
    public class Document:ICloneable
    {
        public string Description;
        public int DocumentCode;
        public string Filename;
        public string FileType;
        public int PropertyCode;
        public int SpecialistCode;

        public Document()
        {
        }
        
        /// <summary>
        /// Copies the values of another Document; the two objects end up holding the same string
        /// instances, which is harmless because strings cannot be changed.
        /// </summary>
        public Document(Document o)
        {
            this.Description = o.Description;
            this.DocumentCode = o.DocumentCode;
            this.Filename = o.Filename;
            this.FileType = o.FileType;
            this.PropertyCode = o.PropertyCode;
            this.SpecialistCode = o.SpecialistCode;
        }
        
        public object Clone()
        {
            return new Document(this);
        }
        
        /// <summary>
        /// A null argument throws NullReferenceException instead of returning false. An object of
        /// another type makes the cast throw, and the catch turns that into false. Strings are
        /// compared with the string == operator, so equal text counts as equal.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                throw new NullReferenceException("Object to be compared cannot be null");
            }
            Document o;
            try
            {
                o = (Document)obj;
            }
            catch
            {
                return false;
            }
			if (this.Description != o.Description)
			{
				return false;
			}
			if (this.Filename != o.Filename)
			{
				return false;
			}
			if (this.DocumentCode != o.DocumentCode)
			{
				return false;
			}
			if (this.FileType != o.FileType)
			{
				return false;
			}
			if (this.PropertyCode != o.PropertyCode)
			{
				return false;
			}
			if (this.SpecialistCode != o.SpecialistCode)
			{
				return false;
			}

            return true;
        }
        
        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

        /// <summary>
        /// Uses the Filename parameter, not this object's Filename field, so callers must pass the
        /// name they want resolved.
        /// </summary>
        public FileInfo file_path(String Filename)
        {
            return new System.IO.FileInfo(System.IO.Path.Combine(SystemSettings.DocumentPath, Filename));
        }

        /// <summary>
        /// Changes the Document that is passed in, not this instance, and gives back nothing.
        /// </summary>
        public void Document_Filename_set(Document DocumentIn) 
        {
            Data_Access_Objects.DocumentDao documentDao = new Data_Access_Objects.DocumentDao();

            // Drops the first eight characters of the tick count and adds the current milliseconds
            // without padding. For example, ticks "638400000012345678" and milliseconds 42 turn
            // "report.pdf" into "[001234567842]report.pdf". DateTime.Now is read twice, so the two
            // parts come from slightly different moments.
            DocumentIn.Filename = "[" + DateTime.Now.Ticks.ToString().Remove(0, 8) +
                DateTime.Now.TimeOfDay.Milliseconds.ToString() + "]" + DocumentIn.Filename;

            // On a clash the method calls itself, and the new prefix goes in front of the name
            // that already has one, so each retry adds one more bracketed tag. This repeats until
            // the DAO no longer finds the name.
            if (documentDao.DocumentFilenameExists(DocumentIn))
            {
                Document_Filename_set(DocumentIn);
            }
        }
    }

    public class FireTraining : ICloneable
    {
        public int FireTrainingCode;
        public int PropertyCode;
        public bool IsDone;
        public int FrequencyOfTraining;
        public string TrainingNotes;
        public int FireDescriptionCode;
        public string trainingDescription;

        public FireTraining()
        {
        }

        /// <summary>
        /// Used by Clone; it copies exactly the six fields assigned below and nothing else.
        /// </summary>
        public FireTraining(FireTraining o)
        {
            this.FireTrainingCode = o.FireTrainingCode;
            this.PropertyCode = o.PropertyCode;
            this.IsDone = o.IsDone;
            this.FrequencyOfTraining = o.FrequencyOfTraining;
            this.TrainingNotes = o.TrainingNotes;
            this.FireDescriptionCode = o.FireDescriptionCode;
        }

        public object Clone()
        {
            return new FireTraining(this);
        }

        /// <summary>
        /// Follows the same rules as Document.Equals: null throws, another type gives false, then
        /// the fields are compared in the order below.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                throw new NullReferenceException("Object to be compared cannot be null");
            }
            FireTraining o;
            try
            {
                o = (FireTraining)obj;
            }
            catch
            {
                return false;
            }


            if (this.FireTrainingCode != o.FireTrainingCode)
            {
                return false;
            }

            if (this.PropertyCode != o.PropertyCode)
            {
                return false;
            }

            if (this.IsDone != o.IsDone)
            {
                return false;
            }

            if (this.FrequencyOfTraining != o.FrequencyOfTraining)
            {
                return false;
            }

            if (this.TrainingNotes != o.TrainingNotes)
            {
                return false;
            }

            if (this.FireDescriptionCode != o.FireDescriptionCode)
            {
                return false;
            }

            return true;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
    }

    public class FireSummaryEvent : ICloneable
    {
        public int FireEventCode;
        public int FireSummaryCode;
        public int PropertyCode;
        /// <summary>
        /// Nullable, so an event can exist without a date; ReviewDate works the same way.
        /// </summary>
        public DateTime? EventDate;
        public string SurveyorName;
        public string ConsultantName;
        public string Comments;
        public DateTime? ReviewDate;

        public FireSummaryEvent()
        {
        }

        public FireSummaryEvent(FireSummaryEvent o)
        {
            this.FireEventCode = o.FireEventCode;
            this.FireSummaryCode = o.FireSummaryCode;
            this.PropertyCode = o.PropertyCode;
            this.EventDate = o.EventDate;
            this.SurveyorName = o.SurveyorName;
            this.ConsultantName = o.ConsultantName;
            this.Comments = o.Comments;
            this.ReviewDate = o.ReviewDate;
        }

        public object Clone()
        {
            return new FireSummaryEvent(this);
        }

        /// <summary>
        /// Follows the same rules as the other Equals methods: null throws, another type gives
        /// false, then every field below is compared.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                throw new NullReferenceException("Object to be compared cannot be null");
            }
            FireSummaryEvent o;
            try
            {
                o = (FireSummaryEvent)obj;
            }
            catch
            {
                return false;
            }

            if (this.FireEventCode != o.FireEventCode)
            {
                return false;
            }

            if (this.FireSummaryCode != o.FireSummaryCode)
            {
                return false;
            }

            if (this.PropertyCode != o.PropertyCode)
            {
                return false;
            }
            // Lifted comparison on nullable dates: two nulls count as equal, a null and a value
            // count as different, and two values are compared as DateTime.
            if (this.EventDate != o.EventDate)
            {
                return false;
            }

            if (this.SurveyorName != o.SurveyorName)
            {
                return false;
            }
            if (this.ConsultantName != o.ConsultantName)
            {
                return false;
            }

            if (this.Comments != o.Comments)
            {
                return false;
            }
            if (this.ReviewDate != o.ReviewDate)
            {
                return false;
            }

            return true;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
    }
}
