/*
 * Label object kinds numbered from zero, so UnknownObject is the default value.
 */
namespace PrintingLabels
{
    public enum DTypeObject
    {
        UnknownObject,
        TextObject,
        AddressObject,
        ImageObject,
        BarcodeObject,
        CircularTextObject,
        CounterObject,
        DateTimeObject,
        ShapeObject,
        QRCodeObject,
        Attendee,
        Contact,
        Visitor,
        Host,
        Employee,
        BadgeRequest,
        Guest,
        /// <summary>
        /// Alias sharing value 3 with ImageObject; both names compare equal.
        /// </summary>
        Image = ImageObject
    }
}
