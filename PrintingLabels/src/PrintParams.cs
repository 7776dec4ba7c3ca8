/*
 * Collects the copy count, flow direction and job title for a label print job and builds a DYMO
 * LabelWriterPrintParams from them in ConvertToIPrintParams. The getters apply fallbacks, so the
 * conversion gets at least one copy and a non-null title.
 */
using System;
using DYMO.Label.Framework;

namespace PrintingLabels
{
    public enum ObjectType
    {
        Unknown, 
        Text, 
        Address, 
        Image,
        Barcode,
        CircularText,
        Counter,
        DateTime,
        Shape,
        SqlDataObject,
        Line,
        /// <summary>
        /// Picture shares Image's underlying value, so the two compare equal.
        /// </summary>
        Picture = Image
    }
    public class PrintParams
    {        
        public PrintParams()
        {
        }

        private int copies = 1;
        public int Copies
        {
            get
            {
                // The setter stores any value, but zero or negative, e.g. -3, reads back as 1.
                if (this.copies>0)
                    return this.copies;
                else
                    return 1;
            }
            set { this.copies = value; }
        }

        private FlowDirection flowDirection;
        public FlowDirection FlowDirection
        {
            get
            {
                return this.flowDirection;
            }
            set
            {
                this.flowDirection = value;
            }
        }
        private string jobTitle;
        public string JobTitle
        {
            get
            {
                if (this.jobTitle == null)
                {
                    return "Printing Label";
                }
                else
                {
                    return this.jobTitle;
                }
            }
            set { this.jobTitle = value; }
        }        

        internal IPrintParams ConvertToIPrintParams()
        {
            LabelWriterPrintParams result = new LabelWriterPrintParams();
            // Reads go through the property getters, so their fallbacks apply here.
            result.Copies = this.Copies;
            result.JobTitle = this.JobTitle;
            result.FlowDirection = this.FlowDirection;            
            return result;
        }
    }
}
