using TeldeVik;

namespace teldeVik
{
	/// <summary>
	/// Designer of a table's image gallery: the card view designer limited to the image and the
	/// title, in card style 0.
	/// </summary>
	public class ucImgGalleryDesigner : ucCardViewDesigner
	{
		public ucImgGalleryDesigner()
		{
			Name = "ucImgGalleryDesigner";
		}

		protected override bool IsGallery
		{
			get { return true; }
		}
	}
}
