using System.Windows.Forms;

namespace TalroRix.ADSI
{
	/// <summary>
	/// Derived from TreeNode to save the DirectoryEntry
	/// </summary>
	public class ObjectNode : TreeNode
	{
		private object m_NodeObject = null;

		/// <summary>
		/// Default
		/// </summary>
		public ObjectNode(): base() {}

		/// <summary>
		/// Creates a node with specified NodeObject
		/// </summary>
		public ObjectNode(object nodeObject): base()
		{
			m_NodeObject = nodeObject;
		}

		/// <summary>
		/// Creates a node with specified Text
		/// </summary>
		public ObjectNode(string text): base()
		{
			Text = text;
		}

		/// <summary>
		/// Creates a node with specified Text and NodeObject
		/// </summary>
		public ObjectNode(string text, object nodeObject): base()
		{
			Text = text;
			m_NodeObject = nodeObject;
		}

		/// <summary>
		/// Creates a node with a specified Text, ImageIndex, and SelectedImageIndex
		/// </summary>
		public ObjectNode(string text, int imageIndex, int selectedImageIndex): base()
		{
			Text = text;
			ImageIndex = imageIndex;
			SelectedImageIndex = selectedImageIndex;
		}
		/// <summary>
		/// Creates a node with a specified Text, ImageIndex, SelectedImageIndex, and NodeObject
		/// </summary>
		public ObjectNode(string text, int imageIndex, int selectedImageIndex, object nodeObject): base()
		{
			Text = text;
			ImageIndex = imageIndex;
			SelectedImageIndex = selectedImageIndex;
			m_NodeObject = nodeObject;
		}

		/// <summary>
		/// Property to get or set the NodeObject for this node
		/// </summary>
		public object NodeObject
		{
			get {return m_NodeObject;}
			set {m_NodeObject = value;}
		}
	}
}
