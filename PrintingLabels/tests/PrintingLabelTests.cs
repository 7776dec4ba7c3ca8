/*
 * Drives PrintingLabel against a label file, with one text object and one image object, written to
 * the temp folder for each test. The tests fill the label, print it, and read what reached the
 * printer from Framework.PrintedLabels. They also check three failure paths: a missing file, zero
 * copies, and text sent to a picture.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using DYMO.Label.Framework;
using PrintingLabels;
using Xunit;

namespace PrintingLabels.Tests
{
    public class PrintingLabelTests : IDisposable
    {
        private const string Printer = "DYMO LabelWriter 450";
        /// <summary>
        /// Each instance gets a new file name. xUnit makes one instance per test, so tests never
        /// share a template, and Dispose deletes it afterwards.
        /// </summary>
        private readonly string template = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".label");

        public PrintingLabelTests()
        {
            // A visitor badge: a name and a photo, in twips, landscape on an address label.
            File.WriteAllText(template,
                "<DieCutLabel Version=\"8.0\" Units=\"twips\"><PaperOrientation>Landscape</PaperOrientation>" +
                "<DrawCommands><RoundRectangle X=\"0\" Y=\"0\" Width=\"1581\" Height=\"5040\" Rx=\"270\" Ry=\"270\" /></DrawCommands>" +
                "<ObjectInfo><TextObject><Name>VisitorName</Name><StyledText><Element><String>NAME</String>" +
                "<Attributes><Font Family=\"Arial\" Size=\"14\" Bold=\"True\" /></Attributes></Element></StyledText></TextObject>" +
                "<Bounds X=\"1600\" Y=\"200\" Width=\"3200\" Height=\"600\" /></ObjectInfo>" +
                "<ObjectInfo><ImageObject><Name>Photo</Name></ImageObject><Bounds X=\"200\" Y=\"200\" Width=\"1200\" Height=\"1200\" /></ObjectInfo>" +
                "</DieCutLabel>");
        }

        public void Dispose()
        {
            File.Delete(template);
        }

        [Fact]
        public void PrintsTheVisitorsBadge()
        {
            var label = new PrintingLabel();
            label.Initialize(template);
            // The object names come back in the order the file declares them.
            Assert.Equal(new[] { "VisitorName", "Photo" }, label.ObjectNames);
            Assert.Equal(DTypeObject.Image, label.GetObjectType("Photo"));

            label.SetObjectValue("VisitorName", "Jane Visitor");
            using (var photo = new Bitmap(40, 40))
                label.SetObjectValue("Photo", photo);
            // The count is read before printing, so only the label this call adds is checked.
            int before = Framework.PrintedLabels.Count;
            label.Print(Printer);

            var printed = Framework.PrintedLabels.Skip(before).Single();
            Assert.Contains("Jane Visitor", printed.Text);
            Assert.True(File.Exists(printed.FileName));
            Assert.True(label.IsFormatted);
        }

        [Fact]
        public void MissingTemplateLeavesTheLabelUninitialized()
        {
            var label = new PrintingLabel();
            // Framework.Open throws before IsInitialized is set to true, so the label stays
            // uninitialized.
            Assert.ThrowsAny<IOException>(() => label.Initialize(template + ".missing"));
            Assert.False(label.IsInitialized);
        }

        [Fact]
        public void ZeroCopiesPrintsOne()
        {
            var label = new PrintingLabel();
            label.Initialize(template);
            // Copies reads back as 1 when set to zero, so exactly one label is printed.
            label.PrintParams.Copies = 0;
            int before = Framework.PrintedLabels.Count;
            label.Print(Printer);
            Assert.Equal(before + 1, Framework.PrintedLabels.Count);
        }

        [Fact]
        public void PictureObjectTakesNoText()
        {
            var label = new PrintingLabel();
            label.Initialize(template);
            // The type check throws before any text is written, so IsFormatted stays false.
            Assert.Throws<NotSupportedException>(() => label.SetObjectValue("Photo", "Jane Visitor"));
            Assert.False(label.IsFormatted);
        }
    }
}
