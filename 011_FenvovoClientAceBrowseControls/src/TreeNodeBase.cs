namespace Fenvovo.ClientAce.BrowseControls
{
    using System;
    using System.Windows.Forms;
    

    /// <summary>
    /// An abstract class providing properties for nodes used in the NetTreeView.
    /// </summary>
    internal abstract class TreeNodeBase
    {
        #region Properties 
        /// <summary>The name of the node.</summary>
        public virtual string Name
        {
            get
            {
                return m_Name;
            }
            set
            {
                // The tree text follows the name only after the tree node has been created; before
                // that the getter uses the name.
                if (m_TreeNode != null)
                {
                    m_TreeNode.Text = value;
                }
                m_Name = value;
            }
        }

        /// <summary>The index of the image showing in the treenode.</summary>
        public int ImageIndex
        {
            get
            {
                return m_ImageIndex;
            }
            set
            {
                // Both images are set so the icon does not change on selection.
                TreeNode.ImageIndex = TreeNode.SelectedImageIndex = m_ImageIndex = value;
            }
        }

        ///<summary>Tells whether the children are browsed.</summary>
        public bool ChildrenBrowsed
        {
            get
            {
                return m_ChildrenBrowsed;
            }
            set
            {
                m_ChildrenBrowsed = value;
            }
        }

        ///<summary>Tells whether the node has children.</summary>
        public bool HasChildren
        {
            get
            {
                return m_HasChildren;
            }
            set
            {
                m_HasChildren = value;
            }
        }

        /// <summary>Tells which parent this node has.</summary>
        public TreeNodeBase Parent
        {
            get
            {
                return m_Parent;
            }
            set
            {
                m_Parent = value;
            }
        }

        /// <summary>Collection of all applicationTreeNodes which are children of this node.</summary>
        public TreeNodeBases Children
        {
            get
            {
                return m_Children;
            }
            set
            {
                m_Children = value;
            }
        }

        /// <summary>The api used to retrieve children (different namespaces, DA, DX, XML, etc.).</summary>
        internal IBrowseAPI API
        {
            get
            {
                return m_API;
            }
            set
            {
                m_API = value;
            }
        }

        /// <summary>The treenode which is used in the tree view.</summary>
        public TreeNode TreeNode
        {
            get
            {
                // The tree node is created lazily on first access and then reused.
                if(m_TreeNode == null)
                {
                    m_TreeNode = new TreeNode(this.Name, m_ImageIndex, m_ImageIndex);
                    m_TreeNode.Tag = this;	// back-link from the tree node to this tree node

                    // A node that can have children but has none yet gets a dummy child so the
                    // tree shows an expand mark.
                    if(m_HasChildren && m_Children.Count == 0)
                    {
                        m_TreeNode.Nodes.Add(m_Dummy);
                    }
                }

                return m_TreeNode; 
            }
        } // END public TreeNode TreeNode

        /// <summary>Menu items.</summary>
        public MenuItems MenuItems
        {
            get
            {
                return m_MenuItems;
            }
            set
            {
                m_MenuItems = value;
            }
        }

        public bool IsRebrowsable
        {
            get
            {
                return m_IsRebrowsable;
            }
            set
            {
                // The rebrowse entry is added or removed only on a real change, so the menu never
                // holds it twice.
                if (m_IsRebrowsable != value && value != false)
                {
                    // If the node was built not rebrowsable the menu item is null, and a null
                    // entry is added here.
                    m_MenuItems.Add(m_MenuItemRebrowse);
                }
                else if(m_IsRebrowsable != value && value == false)
                {
                    m_MenuItems.Remove(m_MenuItemRebrowse);
                }

                m_IsRebrowsable = value;
            }
        }
        #endregion Properties

        #region Private variables
        /// <summary>The name of the node shown in the tree view.</summary>
        private string           m_Name = String.Empty;
        /// <summary>The imageIndex of the node.</summary>
        private int              m_ImageIndex = 0;
        /// <summary>the parent of the from this instance of TreeNodeBase.</summary>
        private TreeNodeBase     m_Parent = null;
        /// <summary>the children of the from this instance of TreeNodeBase.</summary>
        private TreeNodeBases 	 m_Children = new TreeNodeBases();
        /// <summary>A flag to tell, whether the children are browsed.</summary>
        private bool 			 m_ChildrenBrowsed = false; 
        /// <summary>A flag to tell whether the node has children.</summary>
        private bool             m_HasChildren = false;
        /// <summary>The api used to retrieve children (different namespaces, DA, DX, XML, etc.).</summary>
        private IBrowseAPI       m_API = null;
        /// <summary>The treenode which is used in the tree view.</summary>
        private TreeNode         m_TreeNode = null;
        /// <summary>Dummy node just to show the plusmark at the tree view.</summary>
        private TreeNode         m_Dummy = new TreeNode("dummy");
        /// <summary>A flag to tell if this host can rebrowse.</summary>
        private bool             m_IsRebrowsable = false;
        /// <summary>A flag to tell if this host can rebrowse when the worker threads are finished.</summary>
        private bool             m_IsRebrowsableStorage = false; 
        /// <summary>A counter counting the number of children threads currently acitve.</summary>
        private int              m_AsyncChildrenCount = 0; 
        /// <summary>All context menu items of this node.</summary>
        private MenuItems        m_MenuItems = new MenuItems();
        /// <summary>The rebrowse menu item.</summary>
        private MenuItem         m_MenuItemRebrowse = null;
        #endregion Private variables
        //--------------------------------------

        /// <summary>Constructor.</summary>
		public TreeNodeBase(TreeNodeBase parent, string name, int imageIndex, bool hasChildren, bool isRebrowsable, IBrowseAPI api)
		{
            m_Parent            = parent;
            m_Name             	= name;
            m_ImageIndex        = imageIndex;
            m_HasChildren       = hasChildren;
            m_IsRebrowsable = isRebrowsable;
            m_API 				= api;

            if(m_IsRebrowsable)           	 
            {
                // The menu item is created only when the node starts rebrowsable.
                m_MenuItemRebrowse = new MenuItem("Rebrowse", new EventHandler(menuItemHandlerRebrowse));
                m_MenuItems.Add(m_MenuItemRebrowse);
            }
        }

        /// <summary>Method executed when rebrowse menuitem is selected in treeview.</summary>
        public virtual void menuItemHandlerRebrowse(Object sender, EventArgs args) 
        {
			// The lock only guards the flag check; the rebrowse itself runs outside it.
			lock(this)
			{
				if (!IsRebrowsable)
				{
					return;
				}
			}

            // A dummy is added back first so BrowseChildren has one to remove and the node stays
            // expandable.
            ClearChildren(true);
            BrowseChildren();
        }

        /// <summary>Uses the api to browse the children.</summary>
        public void BrowseChildren() 
        {
			// Browsing happens only once until ChildrenBrowsed is cleared again.
			if(m_HasChildren && m_API != null && !m_ChildrenBrowsed) // if empty nodes exists and there are no children already created.
            {
                RemoveDummy();
                m_Children = new TreeNodeBases();
                
                API.GetChildren(this);
            }

        }

        /// <summary>Adds a TreeNodeBase to the children property.</summary>
        public void AddChild(TreeNodeBase child, bool showInTree) 
        {
            // The dummy goes before the first real child so it never shows alongside real nodes.
            RemoveDummy();
            m_Children.Add(child); 

            if(showInTree)
            {
                this.TreeNode.Nodes.Add(child.TreeNode); 
            }
        }

        /// <summary>Adds a TreeNodeBase to the children property.</summary>
        public void AddChild(TreeNodeBase child, int index)
        {
            RemoveDummy();
            m_Children.Add(child);
            // The index applies to the tree only; the child list always appends, so the two orders
            // can differ.
            this.TreeNode.Nodes.Insert(index, child.TreeNode); 
        }

        /// <summary>Removes the children from this tree node and clears the treenodes subnodes.</summary>
        /// <param name="addDummy">True if dummy should be added.</param>
        public void ClearChildren(bool addDummy)
        {
            m_Children = new TreeNodeBases();
            ChildrenBrowsed = false;
            // Accessing TreeNode here creates it if needed, so the m_TreeNode use below is never
            // null.
            this.TreeNode.Nodes.Clear();
			
            if(addDummy)
            {
                m_TreeNode.Nodes.Add(m_Dummy);
                // Collapsing makes the next expand trigger a fresh browse.
                m_TreeNode.Collapse();
            }
        }

        //-------------------------------------------

        /// <summary>Removes the dummy node from this treenode.</summary>
        private void RemoveDummy()
        {
            if(m_TreeNode != null && m_TreeNode.Nodes.Contains(m_Dummy))
            {
                m_TreeNode.Nodes.Remove(m_Dummy);
            }
        }

        /// <summary>Set all rebrowse options to unrebrowseable.</summary>
        public void SetParentsUnrebrowsable()
        {
            lock(this)
            {
                if(m_MenuItemRebrowse != null)
                {
                    m_MenuItemRebrowse.Enabled = false;
                }

                // The flag is saved only on the first call so nested calls do not store the
                // already cleared value.
                if(m_AsyncChildrenCount == 0)
                {
                    //just store the value first time
                    m_IsRebrowsableStorage = m_IsRebrowsable; 
                }


                IsRebrowsable = false;

                if(Parent != null)
                {
                    // The whole chain up to the root is locked against rebrowse while any child
                    // works in the background.
                    Parent.SetParentsUnrebrowsable();
                }

                // Each call must be matched by one ResetRebrowsable call, or the saved state is
                // never restored.
                m_AsyncChildrenCount++;
            }
         }

        /// <summary>Restore the rebrowsable state of all nodes.</summary>
        public void ResetRebrowsable()
        {
            lock(this)
            {
                if(m_MenuItemRebrowse != null)
                {
                    m_MenuItemRebrowse.Enabled = true;
                }

                // Restores the saved flag only when the last pending child finishes.
                m_AsyncChildrenCount--;

                //if last child node
                if(m_AsyncChildrenCount == 0)
                {
                    IsRebrowsable = m_IsRebrowsableStorage;
                }
                    
                if(Parent != null)
                {
                    // Walks up the chain so each ancestor lowers its own count once.
                    Parent.ResetRebrowsable();
                }
            }
        }

        /// <summary>Removes all children nodes being a browse node from the treenode and adds every child just beeing a command node into the treenade.</summary>
        public void SetChildrenVisible()
        {
            // A copy is taken because ClearChildren replaces the list that is enumerated next.
            TreeNodeBases children = (TreeNodeBases)this.Children.Clone(); 
            
            ClearChildren(false);
            
            foreach (TreeNodeBase child in children)
            {
                // Every child is added back with its tree node, so hidden children become visible.
                AddChild(child, true);
            }
        }
    }
}
