/// <summary>
/// Serializer model with a fixed layout for contact records. Each contact property has a fixed
/// numbered slot, and the same numbers are used when writing and reading. Renumbering a slot makes
/// records that were already saved read back into the wrong properties.
/// </summary>
public sealed class MySerializer : ProtoBuf.Meta.TypeModel
{
  /// <summary>
  /// Writes each contact property that is not null as a length-delimited string under its slot
  /// number, in ascending slot order from 1 to 48. A null property is left out of the output
  /// altogether rather than written as empty. When read back, a missing slot leaves that property
  /// as the reader's instance already has it. An empty string, by contrast, is written and read
  /// back as an empty string.
  /// </summary>
  private static void Write(CalroVel.clsDataRecordContact contact, ProtoBuf.ProtoWriter writer)
    {
      // Only the exact contact type is accepted. A derived type is rejected, because its extra
      // members have no slots in this layout and would otherwise be dropped without notice.
      if(contact.GetType() != typeof(CalroVel.clsDataRecordContact))
      {
        // ThrowUnexpectedSubtype throws, so for a derived instance the method ends here before any
        // header is written, and the writer gets no bytes for this contact. The check compares
        // runtime types for equality rather than using an is test. Even a subclass that adds no
        // members of its own is refused.
        ProtoBuf.Meta.TypeModel.ThrowUnexpectedSubtype(typeof(CalroVel.clsDataRecordContact), contact.GetType());
      }
      // The identifier, anniversary, birthday and file-as values go through their *Intern members,
      // slots 1, 2, 5 and 23. Read assigns them through the same members, so the text form written
      // here must be the one those setters accept.
      string itemId = contact.ItemIDInternString;
      // Each value is fetched into a local once, and that same local is both tested and written,
      // so each getter runs once per call to Write. The null test alone decides whether a slot
      // appears. A contact whose only non-null properties are FirstName and LastName gives exactly
      // two fields, slot 24 followed by slot 34.
      if(itemId != null)
      {
        // The field header carries the slot number and the wire type, and it must come before the
        // value. Slot 1 here must match the branch for slot 1 in Read.
        ProtoBuf.ProtoWriter.WriteFieldHeader(1, ProtoBuf.WireType.String, writer);
        // WriteString emits the UTF-8 byte count as a varint and then the bytes. An identifier of
        // "abc" becomes header byte 10, computed as (1 << 3) | 2 where 2 is the string wire type,
        // then length byte 3, then three data bytes, five bytes in total.
        ProtoBuf.ProtoWriter.WriteString(itemId, writer);
      }
      // The anniversary reaches the stream only in the form AnniversaryInternString returns. This
      // method does no date formatting or parsing of its own, and Read hands the stored text
      // straight back to the same member.
      string anniversary = contact.AnniversaryInternString;
      if(anniversary != null)
      {
        // Slot 2's header value is (2 << 3) | 2 = 18, again a single byte. Slots 1 to 15 all have
        // headers below 128 and take one byte each. From slot 16 upward a header needs two bytes.
        ProtoBuf.ProtoWriter.WriteFieldHeader(2, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(anniversary, writer);
      }
      // AssistantName is written before AssistantTelephoneNumber because Write emits slots in
      // strictly ascending order. Read does not depend on that order. It only needs each header to
      // be followed directly by the value it announces.
      string assistantName = contact.AssistantName;
      if(assistantName != null)
      {
        // Slot 3's header is 26 and slot 4's is 34. Consecutive slots differ by 8 because the
        // three low bits of every header are taken by the wire type.
        ProtoBuf.ProtoWriter.WriteFieldHeader(3, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(assistantName, writer);
      }
      // An empty AssistantTelephoneNumber passes this null test and costs two bytes on the wire,
      // header 34 and length 0. A null one costs nothing.
      string assistantTelephoneNumber = contact.AssistantTelephoneNumber;
      if(assistantTelephoneNumber != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(4, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(assistantTelephoneNumber, writer);
      }
      // As with slots 1 and 2, slot 5 is taken from a text member rather than a date value.
      // Whatever string BirthdayInternString yields is written unchanged, and its length prefix
      // counts its UTF-8 bytes.
      string birthday = contact.BirthdayInternString;
      if(birthday != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(5, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(birthday, writer);
      }
      // The length prefix grows with the size of Body. Up to 127 UTF-8 bytes it takes one byte. A
      // 200-byte Body gets the two-byte prefix 0xC8 0x01: 200 is 72 plus 1 times 128, so the first
      // byte carries 72 with the continuation bit set and the second carries 1.
      string body = contact.Body;
      if(body != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(6, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(body, writer);
      }
      // From slot 2 to slot 48 the slots follow the alphabetical order of the property names. That
      // is why Business2TelephoneNumber sits at 7, ahead of the business address and apart from
      // BusinessTelephoneNumber at 14. A new property cannot take an existing number even if it
      // sorts between two others; with 1 to 48 all in use it needs one above 48.
      string business2TelephoneNumber = contact.Business2TelephoneNumber;
      if(business2TelephoneNumber != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(7, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(business2TelephoneNumber, writer);
      }
      string businessAddressCity = contact.BusinessAddressCity;
      if(businessAddressCity != null)
      {
        // Slot 8's header is 66. A BusinessAddressCity of "Oslo" becomes the bytes 66, 4 and then
        // the four letters, six bytes in all.
        ProtoBuf.ProtoWriter.WriteFieldHeader(8, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(businessAddressCity, writer);
      }
      string businessAddressCountry = contact.BusinessAddressCountry;
      if(businessAddressCountry != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(9, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(businessAddressCountry, writer);
      }
      string businessAddressPostalCode = contact.BusinessAddressPostalCode;
      if(businessAddressPostalCode != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(10, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(businessAddressPostalCode, writer);
      }
      string businessAddressState = contact.BusinessAddressState;
      if(businessAddressState != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(11, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(businessAddressState, writer);
      }
      string businessAddressStreet = contact.BusinessAddressStreet;
      if(businessAddressStreet != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(12, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(businessAddressStreet, writer);
      }
      string businessFaxNumber = contact.BusinessFaxNumber;
      if(businessFaxNumber != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(13, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(businessFaxNumber, writer);
      }
      string businessTelephoneNumber = contact.BusinessTelephoneNumber;
      if(businessTelephoneNumber != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(14, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(businessTelephoneNumber, writer);
      }
      // CarTelephoneNumber at slot 15 is the last field with a one-byte header, 122. Every field
      // written after this point has a two-byte header.
      string carTelephoneNumber = contact.CarTelephoneNumber;
      if(carTelephoneNumber != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(15, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(carTelephoneNumber, writer);
      }
      string categories = contact.Categories;
      if(categories != null)
      {
        // Slot 16's header is 130, which exceeds 127 and is written as the varint bytes 0x82 0x01.
        // The first byte holds the low seven bits, 2, with the continuation bit set, and the
        // second holds the remaining 1.
        ProtoBuf.ProtoWriter.WriteFieldHeader(16, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(categories, writer);
      }
      string children = contact.Children;
      if(children != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(17, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(children, writer);
      }
      string companyName = contact.CompanyName;
      if(companyName != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(18, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(companyName, writer);
      }
      string department = contact.Department;
      if(department != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(19, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(department, writer);
      }
      // An empty Email1Address is not null, so it is written as header bytes 0xA2 0x01 for 162,
      // then length 0, three bytes in all. Read then sets Email1Address to an empty string instead
      // of leaving it untouched.
      string email1Address = contact.Email1Address;
      if(email1Address != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(20, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(email1Address, writer);
      }
      string email2Address = contact.Email2Address;
      if(email2Address != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(21, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(email2Address, writer);
      }
      string email3Address = contact.Email3Address;
      if(email3Address != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(22, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(email3Address, writer);
      }
      // Slot 23 is written from FileAsIntern and not from any other file-as member. Read assigns
      // slot 23 back to FileAsIntern.
      string fileAs = contact.FileAsIntern;
      // A null FileAsIntern leaves slot 23 out. On Read, FileAsIntern is then never assigned and
      // keeps whatever value the receiving instance already holds.
      if(fileAs != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(23, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(fileAs, writer);
      }
      string firstName = contact.FirstName;
      if(firstName != null)
      {
        // Slot 24's header is 194, written as 0xC2 0x01: 194 minus 128 leaves 66 in the first byte
        // with the continuation bit set, and 1 in the second.
        ProtoBuf.ProtoWriter.WriteFieldHeader(24, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(firstName, writer);
      }
      string home2TelephoneNumber = contact.Home2TelephoneNumber;
      if(home2TelephoneNumber != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(25, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(home2TelephoneNumber, writer);
      }
      string homeAddressCity = contact.HomeAddressCity;
      if(homeAddressCity != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(26, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(homeAddressCity, writer);
      }
      string homeAddressCountry = contact.HomeAddressCountry;
      if(homeAddressCountry != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(27, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(homeAddressCountry, writer);
      }
      string homeAddressPostalCode = contact.HomeAddressPostalCode;
      if(homeAddressPostalCode != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(28, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(homeAddressPostalCode, writer);
      }
      string homeAddressState = contact.HomeAddressState;
      if(homeAddressState != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(29, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(homeAddressState, writer);
      }
      string homeAddressStreet = contact.HomeAddressStreet;
      if(homeAddressStreet != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(30, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(homeAddressStreet, writer);
      }
      string homeFaxNumber = contact.HomeFaxNumber;
      if(homeFaxNumber != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(31, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(homeFaxNumber, writer);
      }
      string homeTelephoneNumber = contact.HomeTelephoneNumber;
      if(homeTelephoneNumber != null)
      {
        // Slot 32's header is 258, written as 0x82 0x02. Its first byte is the same as slot 16's;
        // only the second byte tells the two apart, so both bytes matter when reading.
        ProtoBuf.ProtoWriter.WriteFieldHeader(32, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(homeTelephoneNumber, writer);
      }
      string jobTitle = contact.JobTitle;
      if(jobTitle != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(33, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(jobTitle, writer);
      }
      string lastName = contact.LastName;
      if(lastName != null)
      {
        // A LastName of "Smith" becomes eight bytes: header 274 as 0x92 0x02, length 5, then the
        // five letters.
        ProtoBuf.ProtoWriter.WriteFieldHeader(34, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(lastName, writer);
      }
      string middleName = contact.MiddleName;
      if(middleName != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(35, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(middleName, writer);
      }
      string mobileTelephoneNumber = contact.MobileTelephoneNumber;
      if(mobileTelephoneNumber != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(36, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(mobileTelephoneNumber, writer);
      }
      string officeLocation = contact.OfficeLocation;
      if(officeLocation != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(37, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(officeLocation, writer);
      }
      string otherAddressCity = contact.OtherAddressCity;
      if(otherAddressCity != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(38, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(otherAddressCity, writer);
      }
      string otherAddressCountry = contact.OtherAddressCountry;
      if(otherAddressCountry != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(39, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(otherAddressCountry, writer);
      }
      string otherAddressPostalCode = contact.OtherAddressPostalCode;
      if(otherAddressPostalCode != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(40, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(otherAddressPostalCode, writer);
      }
      string otherAddressState = contact.OtherAddressState;
      if(otherAddressState != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(41, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(otherAddressState, writer);
      }
      string otherAddressStreet = contact.OtherAddressStreet;
      if(otherAddressStreet != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(42, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(otherAddressStreet, writer);
      }
      string pagerNumber = contact.PagerNumber;
      if(pagerNumber != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(43, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(pagerNumber, writer);
      }
      string radioTelephoneNumber = contact.RadioTelephoneNumber;
      if(radioTelephoneNumber != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(44, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(radioTelephoneNumber, writer);
      }
      string spouse = contact.Spouse;
      if(spouse != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(45, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(spouse, writer);
      }
      string suffix = contact.Suffix;
      if(suffix != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(46, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(suffix, writer);
      }
      string title = contact.Title;
      if(title != null)
      {
        ProtoBuf.ProtoWriter.WriteFieldHeader(47, ProtoBuf.WireType.String, writer);
        ProtoBuf.ProtoWriter.WriteString(title, writer);
      }
      // Slot 48 is the highest slot. Read skips any slot number above 48, and also any slot number
      // that is not listed, so a new property needs matching code in both Write and Read.
      string webPage = contact.WebPage;
      // Across slots 1 to 48 the headers take at most 15 one-byte and 33 two-byte values, 81
      // header bytes. Each property present adds one length prefix and its text on top of that.
      if(webPage != null)
      {
        // Slot 48's header is 386, written as 0x82 0x03: 386 minus 3 times 128 leaves 2 in the
        // first byte, and 3 goes in the second.
        ProtoBuf.ProtoWriter.WriteFieldHeader(48, ProtoBuf.WireType.String, writer);
        // Nothing follows the last field. No terminator or field count is written, so where the
        // message stops is set outside this method, and Read's loop ends when no further header is
        // found there.
        ProtoBuf.ProtoWriter.WriteString(webPage, writer);
      }
    }
    
    /// <summary>
    /// Reads fields until ReadFieldHeader returns 0, which marks the end of the current message.
    /// The fields may arrive in any order. If a slot appears more than once, the last value read
    /// wins. The contact passed in may be null. If it is, the contact is created only when the
    /// first field arrives, or after the loop if no field arrives at all. Either way the method
    /// never returns null; an empty message gives a fresh contact with no properties set.
    /// </summary>
    private static CalroVel.clsDataRecordContact Read(CalroVel.clsDataRecordContact contact, ProtoBuf.ProtoReader reader)
    {
      // slot holds the field number of the header just read. ReadFieldHeader strips the wire-type
      // bits, so a header of 274 yields 34. After the loop slot is 0 or below and is not read
      // again.
      int slot;
      // text is shared by every branch and reassigned by ReadString before each test. A value from
      // one field is never tested or assigned in another field's branch.
      string text;
      // The loop condition also fails when the returned number is negative, so no branch ever runs
      // for a number of 0 or below.
      while((slot = reader.ReadFieldHeader()) > 0)
      {
        // This chain of checks maps slot numbers to properties. Each else branch, from the
        // innermost outward, handles slots 48 down to 1. These numbers must stay the same as the
        // slot numbers used in Write.
        if(slot != 1)
        {
          // Reaching this test means slot is not 1. The tests run one at a time from 1 upward, so
          // a field for slot 30 fails 29 tests before its else branch runs, and a field for slot
          // 48 fails 47.
          if(slot != 2)
          {
            if(slot != 3)
            {
              if(slot != 4)
              {
                if(slot != 5)
                {
                  if(slot != 6)
                  {
                    if(slot != 7)
                    {
                      if(slot != 8)
                      {
                        if(slot != 9)
                        {
                          if(slot != 10)
                          {
                            if(slot != 11)
                            {
                              if(slot != 12)
                              {
                                if(slot != 13)
                                {
                                  if(slot != 14)
                                  {
                                    if(slot != 15)
                                    {
                                      if(slot != 16)
                                      {
                                        if(slot != 17)
                                        {
                                          if(slot != 18)
                                          {
                                            if(slot != 19)
                                            {
                                              if(slot != 20)
                                              {
                                                if(slot != 21)
                                                {
                                                  if(slot != 22)
                                                  {
                                                    if(slot != 23)
                                                    {
                                                      if(slot != 24)
                                                      {
                                                        if(slot != 25)
                                                        {
                                                          if(slot != 26)
                                                          {
                                                            if(slot != 27)
                                                            {
                                                              if(slot != 28)
                                                              {
                                                                if(slot != 29)
                                                                {
                                                                  if(slot != 30)
                                                                  {
                                                                    if(slot != 31)
                                                                    {
                                                                      if(slot != 32)
                                                                      {
                                                                        if(slot != 33)
                                                                        {
                                                                          if(slot != 34)
                                                                          {
                                                                            if(slot != 35)
                                                                            {
                                                                              if(slot != 36)
                                                                              {
                                                                                if(slot != 37)
                                                                                {
                                                                                  if(slot != 38)
                                                                                  {
                                                                                    if(slot != 39)
                                                                                    {
                                                                                      if(slot != 40)
                                                                                      {
                                                                                        if(slot != 41)
                                                                                        {
                                                                                          if(slot != 42)
                                                                                          {
                                                                                            if(slot != 43)
                                                                                            {
                                                                                              if(slot != 44)
                                                                                              {
                                                                                                if(slot != 45)
                                                                                                {
                                                                                                  if(slot != 46)
                                                                                                  {
                                                                                                    if(slot != 47)
                                                                                                    {
                                                                                                      // This is the final test. Any slot from 49 upward,
                                                                                                      // for example 50 or 1000, fails all 48 tests and
                                                                                                      // lands in the branch directly below.
                                                                                                      if(slot != 48)
                                                                                                      {
                                                                                                        // The slot number is not one of 1 to 48. The contact
                                                                                                        // is still created first, so a message that holds
                                                                                                        // only unknown fields still produces a contact.
                                                                                                        if(contact == null)
                                                                                                        {
                                                                                                          // The contact is built with its parameterless
                                                                                                          // constructor. Whatever that constructor assigns
                                                                                                          // stays in place for every slot the stream does not
                                                                                                          // carry.
                                                                                                          CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                                                          // NoteObject registers the new instance with the
                                                                                                          // reader as soon as it exists, before any field is
                                                                                                          // applied. This is the same step taken in every
                                                                                                          // branch, and it lets the reader track this object
                                                                                                          // while its fields are still being read.
                                                                                                          ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                                                          // Once contact is set, every later branch finds it
                                                                                                          // non-null and skips creation. One instance
                                                                                                          // therefore collects all the fields of the message,
                                                                                                          // whichever branches they pass through.
                                                                                                          contact = created;
                                                                                                        }
                                                                                                        // SkipField consumes the unknown field's value
                                                                                                        // according to its wire type, so the next header is
                                                                                                        // read from the right position. Without this call,
                                                                                                        // the loop would treat the value's bytes as the next
                                                                                                        // header.
                                                                                                        reader.SkipField();
                                                                                                      }
                                                                                                      else
                                                                                                      {
                                                                                                        // Slot 48 holds WebPage. The same
                                                                                                        // create-on-first-field pattern is repeated in every
                                                                                                        // branch below, so the contact exists before its
                                                                                                        // first property is assigned.
                                                                                                        if(contact == null)
                                                                                                        {
                                                                                                          // Fields produced by Write arrive in ascending
                                                                                                          // order, so creation happens in the branch of the
                                                                                                          // lowest slot present. This branch does the creating
                                                                                                          // only when slot 48 is the first field in the
                                                                                                          // message.
                                                                                                          CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                                                          ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                                                          contact = created;
                                                                                                        }
                                                                                                        // ReadString expects a length-delimited value. The
                                                                                                        // wire type in the header is not checked here, so a
                                                                                                        // slot written with a different wire type is read as
                                                                                                        // if it were a string.
                                                                                                        text = reader.ReadString();
                                                                                                        // A null result never overwrites the property. An
                                                                                                        // existing value on a contact passed in by the
                                                                                                        // caller is then kept.
                                                                                                        if(text != null)
                                                                                                        {
                                                                                                          // WebPage receives the text exactly as read. A field
                                                                                                          // with header 386 and length 0 sets it to an empty
                                                                                                          // string. That differs from slot 48 being absent,
                                                                                                          // where WebPage keeps its prior value.
                                                                                                          contact.WebPage = text;
                                                                                                        }
                                                                                                      }
                                                                                                    }
                                                                                                    else
                                                                                                    {
                                                                                                      // Slot 47 holds Title.
                                                                                                      if(contact == null)
                                                                                                      {
                                                                                                        // For a contact supplied by the caller this block
                                                                                                        // never runs, in this or any other branch. This
                                                                                                        // method therefore never calls NoteObject for a
                                                                                                        // caller's instance.
                                                                                                        CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                                                        ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                                                        contact = created;
                                                                                                      }
                                                                                                      // ReadString consumes the length varint and exactly
                                                                                                      // that many bytes, so the next ReadFieldHeader
                                                                                                      // starts on the byte that follows. A Title of "Dr"
                                                                                                      // is consumed as header 378 (0xFA 0x02), length 2,
                                                                                                      // then two bytes.
                                                                                                      text = reader.ReadString();
                                                                                                      if(text != null)
                                                                                                      {
                                                                                                        contact.Title = text;
                                                                                                      }
                                                                                                    }
                                                                                                  }
                                                                                                  else
                                                                                                  {
                                                                                                    // Slot 46 holds Suffix.
                                                                                                    if(contact == null)
                                                                                                    {
                                                                                                      CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                                                      ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                                                      contact = created;
                                                                                                    }
                                                                                                    // ReadString decodes the bytes as UTF-8, so the
                                                                                                    // length prefix counts bytes, not characters. A
                                                                                                    // Suffix of "é" is one character but two bytes, so
                                                                                                    // its length prefix is 2, and it comes back as the
                                                                                                    // same single character.
                                                                                                    text = reader.ReadString();
                                                                                                    if(text != null)
                                                                                                    {
                                                                                                      contact.Suffix = text;
                                                                                                    }
                                                                                                  }
                                                                                                }
                                                                                                else
                                                                                                {
                                                                                                  // Slot 45 holds Spouse.
                                                                                                  if(contact == null)
                                                                                                  {
                                                                                                    CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                                                    ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                                                    contact = created;
                                                                                                  }
                                                                                                  // Slot 45's header is 362, read from the bytes 0xEA
                                                                                                  // 0x02, and its value lands in Spouse.
                                                                                                  text = reader.ReadString();
                                                                                                  if(text != null)
                                                                                                  {
                                                                                                    contact.Spouse = text;
                                                                                                  }
                                                                                                }
                                                                                              }
                                                                                              else
                                                                                              {
                                                                                                // Slot 44 holds RadioTelephoneNumber.
                                                                                                if(contact == null)
                                                                                                {
                                                                                                  CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                                                  ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                                                  contact = created;
                                                                                                }
                                                                                                // Slot 44's header is 354, read from 0xE2 0x02, and
                                                                                                // its value lands in RadioTelephoneNumber.
                                                                                                text = reader.ReadString();
                                                                                                if(text != null)
                                                                                                {
                                                                                                  contact.RadioTelephoneNumber = text;
                                                                                                }
                                                                                              }
                                                                                            }
                                                                                            else
                                                                                            {
                                                                                              // Slot 43 holds PagerNumber.
                                                                                              if(contact == null)
                                                                                              {
                                                                                                CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                                                ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                                                contact = created;
                                                                                              }
                                                                                              // Slot 43's header is 346, read from 0xDA 0x02, and
                                                                                              // its value lands in PagerNumber.
                                                                                              text = reader.ReadString();
                                                                                              if(text != null)
                                                                                              {
                                                                                                contact.PagerNumber = text;
                                                                                              }
                                                                                            }
                                                                                          }
                                                                                          else
                                                                                          {
                                                                                            // Slots 38 to 42 hold the "other" address, in this
                                                                                            // order: city, country, postal code, state, street.
                                                                                            // This is the same order as the business address (8
                                                                                            // to 12) and the home address (26 to 30).
                                                                                            if(contact == null)
                                                                                            {
                                                                                              // Read merges fields onto an existing contact. Given
                                                                                              // a caller's contact and a stream holding only slot
                                                                                              // 42, OtherAddressStreet alone changes, and every
                                                                                              // other property keeps the value the caller set.
                                                                                              CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                                              ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                                              contact = created;
                                                                                            }
                                                                                            // Slot 42's header is 338, read from 0xD2 0x02.
                                                                                            text = reader.ReadString();
                                                                                            if(text != null)
                                                                                            {
                                                                                              contact.OtherAddressStreet = text;
                                                                                            }
                                                                                          }
                                                                                        }
                                                                                        else
                                                                                        {
                                                                                          // This branch handles slot 41, header 330 (0xCA
                                                                                          // 0x02), and fills OtherAddressState.
                                                                                          if(contact == null)
                                                                                          {
                                                                                            CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                                            ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                                            contact = created;
                                                                                          }
                                                                                          text = reader.ReadString();
                                                                                          if(text != null)
                                                                                          {
                                                                                            contact.OtherAddressState = text;
                                                                                          }
                                                                                        }
                                                                                      }
                                                                                      else
                                                                                      {
                                                                                        // This branch handles slot 40, header 322 (0xC2
                                                                                        // 0x02), and fills OtherAddressPostalCode.
                                                                                        if(contact == null)
                                                                                        {
                                                                                          CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                                          ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                                          contact = created;
                                                                                        }
                                                                                        text = reader.ReadString();
                                                                                        if(text != null)
                                                                                        {
                                                                                          contact.OtherAddressPostalCode = text;
                                                                                        }
                                                                                      }
                                                                                    }
                                                                                    else
                                                                                    {
                                                                                      // This branch handles slot 39, header 314 (0xBA
                                                                                      // 0x02), and fills OtherAddressCountry.
                                                                                      if(contact == null)
                                                                                      {
                                                                                        CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                                        ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                                        contact = created;
                                                                                      }
                                                                                      text = reader.ReadString();
                                                                                      if(text != null)
                                                                                      {
                                                                                        contact.OtherAddressCountry = text;
                                                                                      }
                                                                                    }
                                                                                  }
                                                                                  else
                                                                                  {
                                                                                    // This branch handles slot 38, header 306 (0xB2
                                                                                    // 0x02), and fills OtherAddressCity. It is reached
                                                                                    // only after 37 unequal tests.
                                                                                    if(contact == null)
                                                                                    {
                                                                                      CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                                      ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                                      contact = created;
                                                                                    }
                                                                                    text = reader.ReadString();
                                                                                    if(text != null)
                                                                                    {
                                                                                      contact.OtherAddressCity = text;
                                                                                    }
                                                                                  }
                                                                                }
                                                                                else
                                                                                {
                                                                                  // Slot 37 holds OfficeLocation.
                                                                                  if(contact == null)
                                                                                  {
                                                                                    CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                                    ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                                    contact = created;
                                                                                  }
                                                                                  // Slot 37's header is 298, read from 0xAA 0x02.
                                                                                  text = reader.ReadString();
                                                                                  if(text != null)
                                                                                  {
                                                                                    contact.OfficeLocation = text;
                                                                                  }
                                                                                }
                                                                              }
                                                                              else
                                                                              {
                                                                                // Slot 36 holds MobileTelephoneNumber.
                                                                                if(contact == null)
                                                                                {
                                                                                  CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                                  ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                                  contact = created;
                                                                                }
                                                                                // Slot 36's header is 290, read from 0xA2 0x02.
                                                                                text = reader.ReadString();
                                                                                if(text != null)
                                                                                {
                                                                                  contact.MobileTelephoneNumber = text;
                                                                                }
                                                                              }
                                                                            }
                                                                            else
                                                                            {
                                                                              // Slots 33 to 35 hold JobTitle, LastName and
                                                                              // MiddleName. FirstName is separate from these, at
                                                                              // slot 24.
                                                                              if(contact == null)
                                                                              {
                                                                                // This branch handles slot 35, header 282 (0x9A
                                                                                // 0x02), and fills MiddleName.
                                                                                CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                                ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                                contact = created;
                                                                              }
                                                                              text = reader.ReadString();
                                                                              if(text != null)
                                                                              {
                                                                                contact.MiddleName = text;
                                                                              }
                                                                            }
                                                                          }
                                                                          else
                                                                          {
                                                                            // This branch handles slot 34 and fills LastName.
                                                                            // For the eight bytes written for "Smith",
                                                                            // ReadFieldHeader has already consumed 0x92 0x02 and
                                                                            // returned 34, and ReadString below consumes the
                                                                            // length 5 and the five letters.
                                                                            if(contact == null)
                                                                            {
                                                                              CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                              ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                              contact = created;
                                                                            }
                                                                            text = reader.ReadString();
                                                                            if(text != null)
                                                                            {
                                                                              contact.LastName = text;
                                                                            }
                                                                          }
                                                                        }
                                                                        else
                                                                        {
                                                                          // This branch handles slot 33, header 266 (0x8A
                                                                          // 0x02), and fills JobTitle.
                                                                          if(contact == null)
                                                                          {
                                                                            CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                            ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                            contact = created;
                                                                          }
                                                                          text = reader.ReadString();
                                                                          if(text != null)
                                                                          {
                                                                            contact.JobTitle = text;
                                                                          }
                                                                        }
                                                                      }
                                                                      else
                                                                      {
                                                                        // Slot 32 holds HomeTelephoneNumber and slot 31
                                                                        // holds HomeFaxNumber.
                                                                        if(contact == null)
                                                                        {
                                                                          // This branch handles slot 32, header 258 (0x82
                                                                          // 0x02), which shares its first byte with slot 16.
                                                                          CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                          ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                          contact = created;
                                                                        }
                                                                        text = reader.ReadString();
                                                                        if(text != null)
                                                                        {
                                                                          contact.HomeTelephoneNumber = text;
                                                                        }
                                                                      }
                                                                    }
                                                                    else
                                                                    {
                                                                      // This branch handles slot 31, header 250 (0xFA
                                                                      // 0x01), and fills HomeFaxNumber.
                                                                      if(contact == null)
                                                                      {
                                                                        CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                        ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                        contact = created;
                                                                      }
                                                                      text = reader.ReadString();
                                                                      if(text != null)
                                                                      {
                                                                        contact.HomeFaxNumber = text;
                                                                      }
                                                                    }
                                                                  }
                                                                  else
                                                                  {
                                                                    // Slots 26 to 30 hold the home address. Here the
                                                                    // branch for 30 is the street, and the branches for
                                                                    // 29 down to 26 follow below it.
                                                                    if(contact == null)
                                                                    {
                                                                      // Slot 30's header is 242, read from 0xF2 0x01.
                                                                      CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                      ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                      contact = created;
                                                                    }
                                                                    text = reader.ReadString();
                                                                    if(text != null)
                                                                    {
                                                                      contact.HomeAddressStreet = text;
                                                                    }
                                                                  }
                                                                }
                                                                else
                                                                {
                                                                  // This branch handles slot 29, header 234 (0xEA
                                                                  // 0x01), and fills HomeAddressState.
                                                                  if(contact == null)
                                                                  {
                                                                    CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                    ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                    contact = created;
                                                                  }
                                                                  text = reader.ReadString();
                                                                  if(text != null)
                                                                  {
                                                                    contact.HomeAddressState = text;
                                                                  }
                                                                }
                                                              }
                                                              else
                                                              {
                                                                // This branch handles slot 28, header 226 (0xE2
                                                                // 0x01), and fills HomeAddressPostalCode.
                                                                if(contact == null)
                                                                {
                                                                  CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                  ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                  contact = created;
                                                                }
                                                                text = reader.ReadString();
                                                                if(text != null)
                                                                {
                                                                  contact.HomeAddressPostalCode = text;
                                                                }
                                                              }
                                                            }
                                                            else
                                                            {
                                                              // This branch handles slot 27, header 218 (0xDA
                                                              // 0x01), and fills HomeAddressCountry.
                                                              if(contact == null)
                                                              {
                                                                CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                                ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                                contact = created;
                                                              }
                                                              text = reader.ReadString();
                                                              if(text != null)
                                                              {
                                                                contact.HomeAddressCountry = text;
                                                              }
                                                            }
                                                          }
                                                          else
                                                          {
                                                            // This branch handles slot 26, header 210 (0xD2
                                                            // 0x01), and fills HomeAddressCity.
                                                            if(contact == null)
                                                            {
                                                              CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                              ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                              contact = created;
                                                            }
                                                            text = reader.ReadString();
                                                            if(text != null)
                                                            {
                                                              contact.HomeAddressCity = text;
                                                            }
                                                          }
                                                        }
                                                        else
                                                        {
                                                          // Slot 25 holds Home2TelephoneNumber.
                                                          if(contact == null)
                                                          {
                                                            // Slot 25's header is 202, read from 0xCA 0x01.
                                                            CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                            ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                            contact = created;
                                                          }
                                                          text = reader.ReadString();
                                                          if(text != null)
                                                          {
                                                            contact.Home2TelephoneNumber = text;
                                                          }
                                                        }
                                                      }
                                                      else
                                                      {
                                                        // Slot 24 holds FirstName.
                                                        if(contact == null)
                                                        {
                                                          // If FirstName appears twice, say "X" and then "Y",
                                                          // the second pass through this branch overwrites the
                                                          // first, and the contact ends with "Y".
                                                          CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                          ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                          contact = created;
                                                        }
                                                        text = reader.ReadString();
                                                        if(text != null)
                                                        {
                                                          contact.FirstName = text;
                                                        }
                                                      }
                                                    }
                                                    else
                                                    {
                                                      // Slot 23 is assigned through FileAsIntern, the same
                                                      // member that Write reads it from.
                                                      if(contact == null)
                                                      {
                                                        // Slot 23's header is 186, read from 0xBA 0x01.
                                                        CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                        ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                        contact = created;
                                                      }
                                                      text = reader.ReadString();
                                                      if(text != null)
                                                      {
                                                        contact.FileAsIntern = text;
                                                      }
                                                    }
                                                  }
                                                  else
                                                  {
                                                    // Slots 20 to 22 hold the three e-mail addresses.
                                                    // Here the branch for 22 is Email3Address, and the
                                                    // branches for 21 and 20 follow below it.
                                                    if(contact == null)
                                                    {
                                                      // Slot 22's header is 178, read from 0xB2 0x01.
                                                      CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                      ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                      contact = created;
                                                    }
                                                    text = reader.ReadString();
                                                    if(text != null)
                                                    {
                                                      contact.Email3Address = text;
                                                    }
                                                  }
                                                }
                                                else
                                                {
                                                  // This branch handles slot 21, header 170 (0xAA
                                                  // 0x01), and fills Email2Address.
                                                  if(contact == null)
                                                  {
                                                    CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                    ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                    contact = created;
                                                  }
                                                  text = reader.ReadString();
                                                  if(text != null)
                                                  {
                                                    contact.Email2Address = text;
                                                  }
                                                }
                                              }
                                              else
                                              {
                                                // This branch handles slot 20, header 162 (0xA2
                                                // 0x01), and fills Email1Address. For the three-byte
                                                // empty field shown in Write, ReadString consumes
                                                // length 0 and returns an empty string, which is
                                                // then assigned.
                                                if(contact == null)
                                                {
                                                  CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                  ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                  contact = created;
                                                }
                                                text = reader.ReadString();
                                                if(text != null)
                                                {
                                                  contact.Email1Address = text;
                                                }
                                              }
                                            }
                                            else
                                            {
                                              // Slots 18 and 19 hold CompanyName and Department.
                                              if(contact == null)
                                              {
                                                // Slot 19's header is 154, read from 0x9A 0x01.
                                                CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                                ProtoBuf.ProtoReader.NoteObject(created, reader);
                                                contact = created;
                                              }
                                              text = reader.ReadString();
                                              if(text != null)
                                              {
                                                contact.Department = text;
                                              }
                                            }
                                          }
                                          else
                                          {
                                            // This branch handles slot 18, header 146 (0x92 0x01),
                                            // and fills CompanyName. Its first byte matches that
                                            // of slot 34's header; the second byte, 1 rather than
                                            // 2, decides between them.
                                            if(contact == null)
                                            {
                                              CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                              ProtoBuf.ProtoReader.NoteObject(created, reader);
                                              contact = created;
                                            }
                                            text = reader.ReadString();
                                            if(text != null)
                                            {
                                              contact.CompanyName = text;
                                            }
                                          }
                                        }
                                        else
                                        {
                                          // Slots 16 and 17 hold Categories and Children. Each is
                                          // one string as written, and it is not split into parts
                                          // here.
                                          if(contact == null)
                                          {
                                            // Slot 17's header is 138, read from 0x8A 0x01.
                                            CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                            ProtoBuf.ProtoReader.NoteObject(created, reader);
                                            contact = created;
                                          }
                                          text = reader.ReadString();
                                          if(text != null)
                                          {
                                            contact.Children = text;
                                          }
                                        }
                                      }
                                      else
                                      {
                                        // This branch handles slot 16, header 130 (0x82 0x01), the
                                        // lowest slot with a two-byte header, and fills
                                        // Categories.
                                        if(contact == null)
                                        {
                                          CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                          ProtoBuf.ProtoReader.NoteObject(created, reader);
                                          contact = created;
                                        }
                                        text = reader.ReadString();
                                        if(text != null)
                                        {
                                          contact.Categories = text;
                                        }
                                      }
                                    }
                                    else
                                    {
                                      // Slots 13 to 15 hold the business fax, business telephone
                                      // and car telephone numbers.
                                      if(contact == null)
                                      {
                                        // Slot 15's header is 122, a single byte, the highest that
                                        // fits in one.
                                        CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                        ProtoBuf.ProtoReader.NoteObject(created, reader);
                                        contact = created;
                                      }
                                      text = reader.ReadString();
                                      if(text != null)
                                      {
                                        contact.CarTelephoneNumber = text;
                                      }
                                    }
                                  }
                                  else
                                  {
                                    // This branch handles slot 14, header 114, and fills
                                    // BusinessTelephoneNumber.
                                    if(contact == null)
                                    {
                                      CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                      ProtoBuf.ProtoReader.NoteObject(created, reader);
                                      contact = created;
                                    }
                                    text = reader.ReadString();
                                    if(text != null)
                                    {
                                      contact.BusinessTelephoneNumber = text;
                                    }
                                  }
                                }
                                else
                                {
                                  // This branch handles slot 13, header 106, and fills
                                  // BusinessFaxNumber.
                                  if(contact == null)
                                  {
                                    CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                    ProtoBuf.ProtoReader.NoteObject(created, reader);
                                    contact = created;
                                  }
                                  text = reader.ReadString();
                                  if(text != null)
                                  {
                                    contact.BusinessFaxNumber = text;
                                  }
                                }
                              }
                              else
                              {
                                // Slots 8 to 12 hold the business address. Here the branch for 12
                                // is the street, and the branches for 11 down to 8 follow below
                                // it.
                                if(contact == null)
                                {
                                  // Slot 12's header is 98, a single byte.
                                  CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                  ProtoBuf.ProtoReader.NoteObject(created, reader);
                                  contact = created;
                                }
                                text = reader.ReadString();
                                if(text != null)
                                {
                                  contact.BusinessAddressStreet = text;
                                }
                              }
                            }
                            else
                            {
                              // This branch handles slot 11, header 90, and fills
                              // BusinessAddressState.
                              if(contact == null)
                              {
                                CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                                ProtoBuf.ProtoReader.NoteObject(created, reader);
                                contact = created;
                              }
                              text = reader.ReadString();
                              if(text != null)
                              {
                                contact.BusinessAddressState = text;
                              }
                            }
                          }
                          else
                          {
                            // This branch handles slot 10, header 82, and fills
                            // BusinessAddressPostalCode.
                            if(contact == null)
                            {
                              CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                              ProtoBuf.ProtoReader.NoteObject(created, reader);
                              contact = created;
                            }
                            text = reader.ReadString();
                            if(text != null)
                            {
                              contact.BusinessAddressPostalCode = text;
                            }
                          }
                        }
                        else
                        {
                          // This branch handles slot 9, header 74, and fills
                          // BusinessAddressCountry.
                          if(contact == null)
                          {
                            CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                            ProtoBuf.ProtoReader.NoteObject(created, reader);
                            contact = created;
                          }
                          text = reader.ReadString();
                          if(text != null)
                          {
                            contact.BusinessAddressCountry = text;
                          }
                        }
                      }
                      else
                      {
                        // This branch handles slot 8, header 66, and fills BusinessAddressCity.
                        // The six bytes written for "Oslo" are read back as header 66, length 4
                        // and the four letters.
                        if(contact == null)
                        {
                          CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                          ProtoBuf.ProtoReader.NoteObject(created, reader);
                          contact = created;
                        }
                        text = reader.ReadString();
                        if(text != null)
                        {
                          contact.BusinessAddressCity = text;
                        }
                      }
                    }
                    else
                    {
                      // Slot 7 holds Business2TelephoneNumber.
                      if(contact == null)
                      {
                        // Slot 7's header is 58, a single byte.
                        CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                        ProtoBuf.ProtoReader.NoteObject(created, reader);
                        contact = created;
                      }
                      text = reader.ReadString();
                      if(text != null)
                      {
                        contact.Business2TelephoneNumber = text;
                      }
                    }
                  }
                  else
                  {
                    // Slot 6 holds Body.
                    if(contact == null)
                    {
                      // A long Body comes with a multi-byte length prefix. For the 200-byte
                      // example, ReadString reads 0xC8 0x01 as 200 and then takes 200 bytes.
                      CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                      ProtoBuf.ProtoReader.NoteObject(created, reader);
                      contact = created;
                    }
                    text = reader.ReadString();
                    if(text != null)
                    {
                      contact.Body = text;
                    }
                  }
                }
                else
                {
                  // Slot 5 is assigned through BirthdayInternString. The text form of the date is
                  // decided by that property, not here.
                  if(contact == null)
                  {
                    // Slot 5's header is 42. The text is handed to the setter unchanged; this
                    // method does not check it.
                    CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                    ProtoBuf.ProtoReader.NoteObject(created, reader);
                    contact = created;
                  }
                  text = reader.ReadString();
                  if(text != null)
                  {
                    contact.BirthdayInternString = text;
                  }
                }
              }
              else
              {
                // Slots 3 and 4 hold AssistantTelephoneNumber and AssistantName. Here the branch
                // for 4 is the telephone number, and the branch for 3 follows below it.
                if(contact == null)
                {
                  // Slot 4's header is 34, a single byte.
                  CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                  ProtoBuf.ProtoReader.NoteObject(created, reader);
                  contact = created;
                }
                text = reader.ReadString();
                if(text != null)
                {
                  contact.AssistantTelephoneNumber = text;
                }
              }
            }
            else
            {
              // This branch handles slot 3, header 26, and fills AssistantName.
              if(contact == null)
              {
                CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
                ProtoBuf.ProtoReader.NoteObject(created, reader);
                contact = created;
              }
              text = reader.ReadString();
              if(text != null)
              {
                contact.AssistantName = text;
              }
            }
          }
          else
          {
            // Slot 2 is assigned through AnniversaryInternString.
            if(contact == null)
            {
              // Slot 2's header is 18, a single byte.
              CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
              ProtoBuf.ProtoReader.NoteObject(created, reader);
              contact = created;
            }
            text = reader.ReadString();
            if(text != null)
            {
              contact.AnniversaryInternString = text;
            }
          }
        }
        else
        {
          // Slot 1 holds the item identifier and is assigned through ItemIDInternString.
          if(contact == null)
          {
            // Slot 1's header is 10, and this branch is reached after a single test, the shortest
            // path through the chain.
            CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
            ProtoBuf.ProtoReader.NoteObject(created, reader);
            contact = created;
          }
          text = reader.ReadString();
          if(text != null)
          {
            contact.ItemIDInternString = text;
          }
        }
      }
      // This covers a message with no fields at all when the caller passed null. Without it, the
      // method would return null instead of an empty contact.
      if(contact == null)
      {
        // Reached with contact still null only when the caller passed null and the loop ran zero
        // times. Any field at all, known or unknown, would already have created the contact inside
        // the loop.
        CalroVel.clsDataRecordContact created = new CalroVel.clsDataRecordContact();
        ProtoBuf.ProtoReader.NoteObject(created, reader);
        contact = created;
      }
      // The result is the caller's own instance when one was supplied; otherwise it is the
      // instance created inside the loop or just above.
      return contact;
    }
    
    /// <summary>
    /// Returns the type's position in knownTypes. For any type not listed, IList.IndexOf returns
    /// -1, which matches no case in Serialize or Deserialize.
    /// </summary>
    protected override int GetKeyImpl(System.Type type)
    {
      // The Type array is cast to IList so that IndexOf can be used. It matches by equality, so
      // only the exact contact type yields 0 and a subclass yields -1, in line with the exact-type
      // check in Write.
      return ((System.Collections.IList) knownTypes).IndexOf(type);
    }
    
    /// <summary>
    /// Key 0 writes a contact. Any other key writes nothing and raises no error, so an unknown key
    /// produces an empty output.
    /// </summary>
    protected override void Serialize(int key, object value, ProtoBuf.ProtoWriter writer)
    {
      // The switch keys are the indexes GetKeyImpl returns for knownTypes. Key 0 means the contact
      // type for as long as the array holds it first.
      switch(key)
      {
      case 0:
        // The cast throws InvalidCastException if the value is not a clsDataRecordContact. A null
        // value reaches Write and fails on the GetType call there.
        Write((CalroVel.clsDataRecordContact) value, writer);
        return;
      default:
        // Keys other than 0, including -1, land here. The value is ignored and the writer is not
        // touched.
        return;
      }
    }
    
    /// <summary>
    /// Key 0 reads a contact, filling the instance passed in if there is one. Any other key returns
    /// null without reading anything from the stream.
    /// </summary>
    protected override object Deserialize(int key, object value, ProtoBuf.ProtoReader reader)
    {
      // The cast below succeeds for null. A non-null value of any other type throws
      // InvalidCastException before any byte is read.
      switch(key)
      {
      case 0:
        // If value is null, Read creates a new contact. If value is not null, the fields read from
        // the stream are applied onto that existing contact.
        return Read((CalroVel.clsDataRecordContact) value, reader);
      default:
        // A caller that passes a non-null value with an unknown key gets null back rather than
        // that value.
        return null;
      }
    }
    /// <summary>
    /// Only one type is known. Its position in this array is its key: 0 is the contact record.
    /// Serialize and Deserialize switch on that same number, so reordering or inserting entries
    /// here changes which branch a type reaches.
    /// </summary>
    private static readonly System.Type[] knownTypes = new System.Type[]
    {
      typeof(CalroVel.clsDataRecordContact)
    };
}
